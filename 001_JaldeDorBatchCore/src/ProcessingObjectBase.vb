''' <summary>
''' Represents the current file and its properties flowing into
''' the processing pipeline.
''' </summary>
Public MustInherit Class ProcessingObjectBase

    ''' <summary>
    ''' Protected, so only derived classes create instances. Each property starts at its
    ''' default, and Source starts as File.
    ''' </summary>
    Protected Sub New()

    End Sub

    ''' <summary>
    ''' Specifies the origin of a ProcessingObject's thread of execution
    ''' </summary>
    Public Property Source As ProcessingObjectSource = ProcessingObjectSource.File

    ''' <summary>
    ''' Kept apart from CurrentFileInfo so the input file's information is still available after
    ''' a result file is recorded.
    ''' </summary>
    Public Property OriginalFileInfo As IO.FileInfo

    Public Property IsPreview As Boolean

    Public Property ShowPreviewAnnotations As Boolean

    ''' <summary>
    ''' Represents the result file info.
    ''' </summary>
    ''' <remarks>
    ''' When the processing pipeline stream in action mode gets
    ''' input by file it stores in this fileinfo the result
    ''' file's informations.
    ''' </remarks>
    Public Property CurrentFileInfo As IO.FileInfo

    ''' <summary>
    ''' Represents the layer handled (eventually)
    ''' </summary>
    ''' <remarks>
    ''' Can be nothing if the layer is hidden or no layer is present in the
    ''' current file.
    ''' </remarks>
    Public Property Layer As LayerInfo

    ''' <summary>
    ''' Indicates if the FileInfo was saved from a previous Action
    ''' </summary>
    Public Property WasModified As Boolean

    Public Property WasPerformedFully As Boolean

    Public Property ProcessingSummary As String

    Public Property ProcessingFileNumber As Integer

    ''' <summary>
    ''' Untyped. Callers must agree on what they store here.
    ''' </summary>
    Public Property Data As Object

End Class
