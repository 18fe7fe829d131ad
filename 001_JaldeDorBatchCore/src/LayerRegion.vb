''' <summary>
''' One region's bitmap, source rectangle, destination point, name and data.
''' </summary>
Public Class LayerRegion
    Public Bitmap As Bitmap
    Public Src As Rectangle
    Public Dst As Point
    Public Name As String
    Public Data As Object
End Class
