' Declares two enums with no logic: one gives local names to eight access values taken from
' PDMGlobal.objAccessEnum, and the other holds a single view value.
Imports Evvovo.FenmeNo.Common.Declare

''' <summary>
''' 零件(对象主控)权限位，FrmSetRight 的零件权限页按这些位列出、保存；与 PDMGlobal.objAccessEnum 同值
''' </summary>
Public Enum ObjectMastRight
    ''' <summary>
    ''' Each value comes from objAccessEnum rather than a literal, so a changed value there carries
    ''' over here when rebuilt.
    ''' </summary>
    enumNew = PDMGlobal.objAccessEnum.objcreate
    enumStrucView = PDMGlobal.objAccessEnum.objview
    enumOut = PDMGlobal.objAccessEnum.objcheckout
    enumDel = PDMGlobal.objAccessEnum.objdelete
    enumCout = PDMGlobal.objAccessEnum.objcopy
    enumDisUse = PDMGlobal.objAccessEnum.objdisuse
    enumUpgradeCheckOut = PDMGlobal.objAccessEnum.objupgradecheckout
    enumDirCheckIn = PDMGlobal.objAccessEnum.objderictcheckin
End Enum

''' <summary>
''' 零件结构视图；主模型为 0(见 PDMPart 的 m_viewType)
''' </summary>
Public Enum Enum_PdmView
    VIEW_MASTER = 0
End Enum
