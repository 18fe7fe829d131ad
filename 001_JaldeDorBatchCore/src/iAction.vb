''' <summary>
''' Contract for a step that takes a processing object and returns one.
''' </summary>
Public Interface iAction
    Function Process(ByVal input As ProcessingObject) As ProcessingObject
End Interface
