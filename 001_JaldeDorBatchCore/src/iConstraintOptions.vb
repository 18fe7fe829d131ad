' Enumerates how a constraint joins earlier ones (by AND, by OR, or by overriding them) and
' declares an interface that carries that choice.
Imports System.ComponentModel

''' <summary>
''' The values do not follow declaration order: ResetAll is 0, and AddOR is 3.
''' </summary>
Public Enum ConstraintModifier As Integer
    <Description("Add Condition to Conditions Stack (AND)")>
    AddAND = 2
    <Description("Add Condition to Conditions Stack (OR)")>
    AddOR = 3
    <Description("Override The Previous Condition Only")>
    ResetPrevious = 1
    <Description("Override All Previous Conditions")>
    ResetAll = 0
End Enum

Public Interface iConstraintOptions
    Property Modifier() As ConstraintModifier
End Interface
