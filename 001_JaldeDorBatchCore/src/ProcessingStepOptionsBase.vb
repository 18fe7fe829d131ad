''' <summary>
''' Base of every step's options. A derived class raises OptionsChanged from its setters, unless
''' Silent is True, and describes its values in Summary.
''' </summary>
<Serializable()> _
Public MustInherit Class ProcessingStepOptionsBase

    Public Event OptionsChanged(aSender As ProcessingStepOptionsBase, AffectedPropertyName As String)

    ''' <summary>
    ''' While True, the setters of derived options raise no change.
    ''' </summary>
    Public Property Silent As Boolean

    Public Sub RaiseOptionsChanged(ByRef sender As Object, AffectedPropertyName As String)
        RaiseEvent OptionsChanged(Me, AffectedPropertyName)
    End Sub

    Public MustOverride Function Summary(Optional aShort As Boolean = True) As String

End Class
