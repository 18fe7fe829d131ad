''' <summary>
''' Represents the state holder of processing pipeline
''' </summary>
Public Class ActionSequenceProcessingState

    ''' <summary>
    ''' Public fields with no logic of their own. A new instance starts with cpass and
    ''' LastConstraintCheck True, the other flags False and the integers at 0.
    ''' </summary>
    Public cpass As Boolean = True
    Public cfaillev As Integer = 0

    Public plev As Integer = 0
    Public pwascond As Boolean = False
    Public pwascondgroup As Boolean = False
    Public condgrouplogic As ConditionLogic
    Public pwaslayer As Boolean = False

    Public LastWasConstraint As Boolean = False
    Public LastConstraintCheck As Boolean = True

    Public Index As Integer

End Class
