''' <summary>
''' 属性的 attr 位(与 PDMGlobal.AttrEnum 相同)
''' </summary>
Public Enum PropAttr
    enumPropState_ReadOnly = 8
    enumPropState_Invisible = 32
    enumPropState_ServerGenerated = 8192
End Enum

''' <summary>
''' 对象权限位(与 PDMGlobal.objAccessEnum 相同)
''' </summary>
Public Enum RightAttr
    View = 2
    Modify = 4
    Delete = 8
    NewsShow = 32
    PutIntoMyFolder = 64
    FileRead = 256
    ChangeSta = 512
End Enum
