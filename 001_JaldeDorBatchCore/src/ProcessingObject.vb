''' <summary>
''' The file flowing through the pipeline, with the stream a step reads and the one it writes.
''' </summary>
Public Class ProcessingObject
    Inherits ProcessingObjectBase

    Public Property InputStream As IO.Stream
    Public Property OutputStream As IO.Stream

    ''' <summary>
    ''' Records the step's message and result and returns this object. With aSwapStreams True the
    ''' output becomes the input of what follows; with False both streams stay where they are.
    ''' </summary>
    Public Function SwapStreamsAndReturn(aMessage As String, aIsSuccessful As Boolean, aSwapStreams As Boolean) As ProcessingObject
        ProcessingSummary = aMessage
        WasPerformedFully = aIsSuccessful
        If aSwapStreams Then
            Dim s As IO.Stream = InputStream
            InputStream = OutputStream
            OutputStream = s
        End If
        Return Me
    End Function

End Class
