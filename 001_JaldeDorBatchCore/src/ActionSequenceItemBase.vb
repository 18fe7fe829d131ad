''' <summary>
''' Represents an item in a collection of ActionBase instances defining a processing pipeline
''' </summary>
Public Class ActionSequenceItemBase


    ''' <summary>
    ''' The processing step to be performed.
    ''' </summary>
    Public Property Action As iProcessingStep

    ''' <summary>
    ''' Indicates, when true, that the ActionBase must be performed. If false
    ''' the current ActionBase will be ignored
    ''' </summary>
    Public Property InUse As Boolean = True

    ''' <summary>
    ''' Specifies the hierarchy level of ActionBase in a grouped task
    ''' </summary>
    Public Property Level As Integer = 0

    ''' <summary>
    ''' Represents a comment associated to the current ActionBase
    ''' </summary>
    Public Property Comment As String

    ''' <summary>
    ''' Leaves Action as Nothing, InUse True, Level 0 and Comment Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The optional defaults match the property initializers, so both constructors give the
    ''' same defaults when only an action is passed.
    ''' </summary>
    Public Sub New(aAction As iProcessingStep, Optional aInUse As Boolean = True, Optional aLevel As Integer = 0, Optional aComment As String = Nothing)
        _Action = aAction
        _InUse = aInUse
        _Level = aLevel
        _Comment = aComment
    End Sub

End Class
