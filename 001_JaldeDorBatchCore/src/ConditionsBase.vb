''' <summary>
''' Serializable condition logic definition.
''' </summary>
<Serializable()> _
Public Class ConditionLogic

    Public Const NotSymbol As String = "¬"

    ''' <summary>
    ''' Any value other than OR, AND or XOR maps to an empty string, so ToString then shows no
    ''' operator symbol.
    ''' </summary>
    Public Shared Function LogicOperatorSymbol(aOp As ConditionLogicOperator) As String
        Select Case aOp
            Case ConditionLogicOperator.OR : Return "∨"
            Case ConditionLogicOperator.AND : Return "∧"
            Case ConditionLogicOperator.XOR : Return "⊕"
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Defaults: the own result is not negated, the group below is joined with OR without
    ''' negation, and the modified image is checked.
    ''' </summary>
    Public Sub New()
        Me.Negate = False
        Me.GroupOperator = ConditionLogicOperator.OR
        Me.NegateGroupOperator = False
        ChecksOriginalImage = False
    End Sub

    Private _Negate As Boolean

    ''' <summary>
    ''' Negates the constraint's condition result
    ''' </summary>
    Public Property Negate As Boolean
        Get
            Return _Negate
        End Get
        Set(ByVal value As Boolean)
            _Negate = value
        End Set
    End Property

    Private _GroupOperator As ConditionLogicOperator

    ''' <summary>
    ''' Group operator, if any constraint or condition is put in the group below the constraint or condition owning
    ''' this logic object
    ''' </summary>
    Public Property GroupOperator As ConditionLogicOperator
        Get
            Return _GroupOperator
        End Get
        Set(ByVal value As ConditionLogicOperator)
            _GroupOperator = value
        End Set
    End Property

    Private _NegateGroupOperator As Boolean

    ''' <summary>
    ''' Negates the result of the group below the current constraint
    ''' </summary>
    Public Property NegateGroupOperator As Boolean
        Get
            Return _NegateGroupOperator
        End Get
        Set(ByVal value As Boolean)
            _NegateGroupOperator = value
        End Set
    End Property

    Private _ChecksOriginalImage As Boolean

    ''' <summary>
    ''' Specifies that the condition or constraint must be checked on the original input image and not on the modified one.
    ''' </summary>
    Public Property ChecksOriginalImage As Boolean
        Get
            Return _ChecksOriginalImage
        End Get
        Set(ByVal value As Boolean)
            _ChecksOriginalImage = value
        End Set
    End Property

    Public ReadOnly Property GroupDescription As String
        Get
            ' Any operator other than OR or AND is described as "XOR".
            Return If(_NegateGroupOperator, "NOT ", "") & If(_GroupOperator = ConditionLogicOperator.OR, "OR", If(_GroupOperator = ConditionLogicOperator.AND, "AND", "XOR"))
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Group negation comes first, then the operator, then the own negation. For example,
        ' NegateGroupOperator True, AND and Negate True give "¬∧¬".
        Return If(_NegateGroupOperator, NotSymbol, "") & LogicOperatorSymbol(_GroupOperator) & If(_Negate, NotSymbol, "")
    End Function

End Class

''' <summary>
''' Conditions and constraints return a result in this form
''' </summary>
Public NotInheritable Class ConditionCheckResult


    ''' <summary>
    ''' A result starts as not passing with an empty summary.
    ''' </summary>
    Public Property Pass As Boolean = False
    Public Property Summary As String = String.Empty


    ''' <summary>
    ''' Summary stays an empty string here.
    ''' </summary>
    Public Sub New(aResult As Boolean)
        _Pass = aResult
    End Sub

    Public Sub New(aResult As Boolean, aComment As String)
        _Pass = aResult
        _Summary = aComment
    End Sub

End Class
