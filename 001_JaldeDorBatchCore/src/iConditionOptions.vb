''' <summary>
''' Options of a condition that carry the logic for combining nested conditions.
''' </summary>
Public Interface iConditionOptions
    ' Nested Condition Logic
    Property [Logic]() As ConditionLogic
End Interface
