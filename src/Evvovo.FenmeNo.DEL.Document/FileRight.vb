''' <summary>
''' 视图上的文档权限位: 4 检出, 1024 升级检出(建新版本)
''' </summary>
Public Enum FileRight
    File_CheckOut = 4
    File_EditDocument = 1024
End Enum
