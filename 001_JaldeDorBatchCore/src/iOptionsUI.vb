''' <summary>
''' Contract for an options UI that receives step options ByRef, so it can replace the caller's
''' reference.
''' </summary>
Public Interface iOptionsUI
    Sub Prepare(ByRef aOptions As ProcessingStepOptionsBase)
End Interface
