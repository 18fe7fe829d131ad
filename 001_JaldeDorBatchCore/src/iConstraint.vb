''' <summary>
''' Contract for a rule that tests a ProcessingObject, returning pass or fail with an optional
''' summary.
''' </summary>
Public Interface iConstraint
    Function Check(ByVal input As ProcessingObject) As ConstraintCheckResult
End Interface
