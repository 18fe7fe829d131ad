' Serializable generic holder. Reading a returns the stored value when FieldName is empty;
' otherwise it returns GetValue, which yields the type's default.
Imports System.Reflection, System.ComponentModel

<Serializable()> _
Public NotInheritable Class Value(Of aType)


    Public Property a As aType
        Get
            ' The setter always stores into _Value. For an Integer with FieldName "X", reading a
            ' gives 0 even after it was set to 5.
            Return If(String.IsNullOrEmpty(_FieldName), _Value, GetValue())
        End Get
        Set(ByVal value As aType)
            _Value = value
        End Set
    End Property

    Private _Value As aType

    Public Property FieldName As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
        End Set
    End Property
    Private _FieldName As String

    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1004:GenericMethodsShouldProvideTypeParameter", Scope:="member", Target:="JaldeDor.Batch.Core.Value`1.GetValue()~`0")> _
    Friend Function GetValue() As aType
        Return Nothing
    End Function

End Class
