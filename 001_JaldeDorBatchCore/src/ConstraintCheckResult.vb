Public NotInheritable Class ConstraintCheckResult
    ''' <summary>
    ''' Constraint Check Result. True means constraint passed, False - constraint not passed
    ''' </summary>
    Public Property Pass As Boolean = False
    ''' <summary>
    ''' If constraint not passes, optionally more description will be provided.
    ''' </summary>
    Public Property Summary As String = String.Empty

    ''' <summary>
    ''' Summary keeps its String.Empty default here.
    ''' </summary>
    Public Sub New(aResult As Boolean)
        Me.Pass = aResult
    End Sub

    ''' <summary>
    ''' aComment is stored unchanged, so passing Nothing makes Summary Nothing.
    ''' </summary>
    Public Sub New(aResult As Boolean, aComment As String)
        Me.Pass = aResult
        Me.Summary = aComment
    End Sub
End Class
