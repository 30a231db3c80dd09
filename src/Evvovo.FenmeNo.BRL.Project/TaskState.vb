''' <summary>
''' 任务的status字段取值
''' </summary>
Public Enum TaskState
    NotBegin = 0
End Enum
