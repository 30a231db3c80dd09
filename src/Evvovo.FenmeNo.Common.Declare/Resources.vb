''' <summary>
''' Message numbers: HandleErrors raises each as the error number and loads its text from the
''' string table under the same id.
''' </summary>
Public Class Resources

    Public Enum MsgNumberEnum
        HCBase = 0
        MsgNumber10015 = 10015
        MsgNumber10016 = 10016
        Ms10024 = 10024
        NeedArgument = 10101
        eErrorDim = 10102
        eWorkflowNoStep = 10103
        State_InvalidStateOfStepIns = 10104
        State_StpInsStateTransInvalid = 10105
        State_WkfDbStateTransInvalid = 10106
    End Enum

End Class
