Imports System.Collections.Generic
Imports System.Drawing

''' <summary>
''' Create returns regions. Merge takes one region, returns a Bitmap, and also reports through
''' ByRef merged.
''' </summary>
Public Interface iLayer
    ' Create a vector mask which will be used to process bitmap
    Function Create(ByVal input As ProcessingObject) As List(Of LayerRegion)
    ' Merge source and destination regions using vector mask 
    Function Merge(ByVal input As ProcessingObject, ByVal background As Bitmap, ByRef merged As Boolean, ByVal region As LayerRegion) As Bitmap

End Interface
