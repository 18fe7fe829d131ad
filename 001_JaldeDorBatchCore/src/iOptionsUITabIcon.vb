''' <summary>
''' Contract for an options UI exposing a read-only image used as its icon.
''' </summary>
Public Interface iOptionsUITabIcon
    ReadOnly Property Icon() As System.Drawing.Image
End Interface
