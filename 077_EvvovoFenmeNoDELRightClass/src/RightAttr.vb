''' <summary>
''' 对象权限位(与 PDMGlobal.objAccessEnum 相同)
''' </summary>
Public Enum RightAttr
    View = 2
End Enum
