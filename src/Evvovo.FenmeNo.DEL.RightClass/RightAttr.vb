''' <summary>
''' 对象权限位(与 PDMGlobal.objAccessEnum 相同)
''' </summary>
Public Enum RightAttr
    View = 2
End Enum
''' <summary>
''' 零部件(partmaster)的对象权限位
''' </summary>
Public Class RightDEL
    Public Enum RightType
        right_view = 2
    End Enum
End Class
''' <summary>
''' 文件夹权限位(FrmFolderSetRight.GetRightName)
''' </summary>
Public Class VFolder
    Public Enum VFolderAuthority
        CURRENT_VIEW_OBJ = 2
    End Enum
End Class
