''' <summary>
''' Contract for a check that inspects a processing object and returns a ConditionCheckResult.
''' </summary>
Public Interface iCondition
    Function Check(ByVal input As ProcessingObject) As ConditionCheckResult
End Interface
