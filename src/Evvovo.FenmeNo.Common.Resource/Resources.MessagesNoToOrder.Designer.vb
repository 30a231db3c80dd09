Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property M_noauthodw() As String
            Get
                Return ResourceManager.GetString("M_noauthodw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noauthoviewobj() As String
            Get
                Return ResourceManager.GetString("M_noauthoviewobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoBeQuote() As String
            Get
                Return ResourceManager.GetString("M_NoBeQuote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NobodyUsing() As String
            Get
                Return ResourceManager.GetString("M_NobodyUsing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoBrowserPrompt() As String
            Get
                Return ResourceManager.GetString("M_NoBrowserPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoCircuitInformation() As String
            Get
                Return ResourceManager.GetString("M_NoCircuitInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nocopycont() As String
            Get
                Return ResourceManager.GetString("M_nocopycont", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noCresetTime() As String
            Get
                Return ResourceManager.GetString("M_noCresetTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoCurrentCADSoftRelaImgDocTypeIntegNotbeUsedContactSysAdmin() As String
            Get
                Return ResourceManager.GetString("M_NoCurrentCADSoftRelaImgDocTypeIntegNotbeUsedContactSysAdmin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoDefaDicCantAutoExt() As String
            Get
                Return ResourceManager.GetString("M_NoDefaDicCantAutoExt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nodefextrel() As String
            Get
                Return ResourceManager.GetString("M_nodefextrel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoDelLine() As String
            Get
                Return ResourceManager.GetString("M_NoDelLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NodePasteCom() As String
            Get
                Return ResourceManager.GetString("M_NodePasteCom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nodetypeexcep() As String
            Get
                Return ResourceManager.GetString("M_nodetypeexcep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoDifference() As String
            Get
                Return ResourceManager.GetString("M_NoDifference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nodwobjauthoopinv() As String
            Get
                Return ResourceManager.GetString("M_nodwobjauthoopinv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoEffectCantAddReselect() As String
            Get
                Return ResourceManager.GetString("M_NoEffectCantAddReselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoEffectSubPart() As String
            Get
                Return ResourceManager.GetString("M_NoEffectSubPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noEffectTime() As String
            Get
                Return ResourceManager.GetString("M_noEffectTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noentrust() As String
            Get
                Return ResourceManager.GetString("M_noentrust", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nofileundo() As String
            Get
                Return ResourceManager.GetString("M_nofileundo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoHadUsedConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_NoHadUsedConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noImpdata() As String
            Get
                Return ResourceManager.GetString("M_noImpdata", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nolinkAppSer() As String
            Get
                Return ResourceManager.GetString("M_nolinkAppSer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoLitVerofDeteCheckoutCom() As String
            Get
                Return ResourceManager.GetString("M_NoLitVerofDeteCheckoutCom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoMatchFTPSiteFindRelatePersonSet() As String
            Get
                Return ResourceManager.GetString("M_NoMatchFTPSiteFindRelatePersonSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoMatchFTPSitePCheck() As String
            Get
                Return ResourceManager.GetString("M_NoMatchFTPSitePCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoNotUsedConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_NoNotUsedConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPermisToView() As String
            Get
                Return ResourceManager.GetString("M_NoPermisToView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPersonChargeStartFailed() As String
            Get
                Return ResourceManager.GetString("M_NoPersonChargeStartFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToCheckoutPart() As String
            Get
                Return ResourceManager.GetString("M_NoPerToCheckoutPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToCreaOrder() As String
            Get
                Return ResourceManager.GetString("M_NoPerToCreaOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToDelPart() As String
            Get
                Return ResourceManager.GetString("M_NoPerToDelPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToDisPart() As String
            Get
                Return ResourceManager.GetString("M_NoPerToDisPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToEditProConSa() As String
            Get
                Return ResourceManager.GetString("M_NoPerToEditProConSa", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToUpdDoc() As String
            Get
                Return ResourceManager.GetString("M_NoPerToUpdDoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToViewDocDWinval() As String
            Get
                Return ResourceManager.GetString("M_NoPerToViewDocDWinval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToViewPartStru() As String
            Get
                Return ResourceManager.GetString("M_NoPerToViewPartStru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPerToViewPSNVBOM() As String
            Get
                Return ResourceManager.GetString("M_NoPerToViewPSNVBOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPlanEndTimeStartFailed() As String
            Get
                Return ResourceManager.GetString("M_NoPlanEndTimeStartFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoPlanStartTimeStartFailed() As String
            Get
                Return ResourceManager.GetString("M_NoPlanStartTimeStartFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoProductInternalCodePCheck() As String
            Get
                Return ResourceManager.GetString("M_NoProductInternalCodePCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoProjectTeamStartFailed() As String
            Get
                Return ResourceManager.GetString("M_NoProjectTeamStartFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRelatedConfigurationVarGroupMessage() As String
            Get
                Return ResourceManager.GetString("M_NoRelatedConfigurationVarGroupMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRelateTPartLocated() As String
            Get
                Return ResourceManager.GetString("M_NoRelateTPartLocated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRequToConfOptionPart() As String
            Get
                Return ResourceManager.GetString("M_NoRequToConfOptionPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoResourceProperty() As String
            Get
                Return ResourceManager.GetString("M_NoResourceProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToDelConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_NoRightToDelConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToDelConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_NoRightToDelConfigurationVarGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToDelOrder() As String
            Get
                Return ResourceManager.GetString("M_NoRightToDelOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToLockOrUnlockTheOrder() As String
            Get
                Return ResourceManager.GetString("M_NoRightToLockOrUnlockTheOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToModifyConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_NoRightToModifyConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToModifyConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_NoRightToModifyConfigurationVarGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToModifyOrder() As String
            Get
                Return ResourceManager.GetString("M_NoRightToModifyOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToNewConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_NoRightToNewConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToNewConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_NoRightToNewConfigurationVarGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoRightToScanTheOrder() As String
            Get
                Return ResourceManager.GetString("M_NoRightToScanTheOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noseleproj() As String
            Get
                Return ResourceManager.GetString("M_noseleproj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoServerTimeNoSupportLogin() As String
            Get
                Return ResourceManager.GetString("M_NoServerTimeNoSupportLogin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nosetaccauthoopinv() As String
            Get
                Return ResourceManager.GetString("M_nosetaccauthoopinv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSetAutoUpgradePath() As String
            Get
                Return ResourceManager.GetString("M_NoSetAutoUpgradePath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nosetcurrmaty() As String
            Get
                Return ResourceManager.GetString("M_nosetcurrmaty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSetViewSoftPath() As String
            Get
                Return ResourceManager.GetString("M_NoSetViewSoftPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSourceFileAndNoHistoryVersionCannotCopy() As String
            Get
                Return ResourceManager.GetString("M_NoSourceFileAndNoHistoryVersionCannotCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSPartReqToAdjSort() As String
            Get
                Return ResourceManager.GetString("M_NoSPartReqToAdjSort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSpecialChargePersonStatusSwitchFailure() As String
            Get
                Return ResourceManager.GetString("M_NoSpecialChargePersonStatusSwitchFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noSpecItem() As String
            Get
                Return ResourceManager.GetString("M_noSpecItem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nospecleader() As String
            Get
                Return ResourceManager.GetString("M_nospecleader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nostandpartsubmit() As String
            Get
                Return ResourceManager.GetString("M_nostandpartsubmit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoSuppImgDisplay() As String
            Get
                Return ResourceManager.GetString("M_NoSuppImgDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notableversion() As String
            Get
                Return ResourceManager.GetString("M_notableversion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notallowempty() As String
            Get
                Return ResourceManager.GetString("M_notallowempty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notbeDel() As String
            Get
                Return ResourceManager.GetString("M_notbeDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotBeLongCurrSeleCWheCon() As String
            Get
                Return ResourceManager.GetString("M_NotBeLongCurrSeleCWheCon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notChodtdoc() As String
            Get
                Return ResourceManager.GetString("M_notChodtdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotConCurrSetCate() As String
            Get
                Return ResourceManager.GetString("M_NotConCurrSetCate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notcreate() As String
            Get
                Return ResourceManager.GetString("M_notcreate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notDel() As String
            Get
                Return ResourceManager.GetString("M_notDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notdelete() As String
            Get
                Return ResourceManager.GetString("M_notdelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotDetePartNoPerToUpd() As String
            Get
                Return ResourceManager.GetString("M_NotDetePartNoPerToUpd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notexisterpinter() As String
            Get
                Return ResourceManager.GetString("M_notexisterpinter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notexistopinval() As String
            Get
                Return ResourceManager.GetString("M_notexistopinval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotExistPCheck() As String
            Get
                Return ResourceManager.GetString("M_NotExistPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotExistWheCreaPart() As String
            Get
                Return ResourceManager.GetString("M_NotExistWheCreaPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotFindEligNode() As String
            Get
                Return ResourceManager.GetString("M_NotFindEligNode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotFindSourceFile() As String
            Get
                Return ResourceManager.GetString("M_NotFindSourceFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notfindtitlebar() As String
            Get
                Return ResourceManager.GetString("M_notfindtitlebar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notfromsource() As String
            Get
                Return ResourceManager.GetString("M_notfromsource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NothingPart() As String
            Get
                Return ResourceManager.GetString("M_NothingPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nothsvsnop() As String
            Get
                Return ResourceManager.GetString("M_nothsvsnop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Notice() As String
            Get
                Return ResourceManager.GetString("M_Notice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeConfigurationStateIdCannotNull() As String
            Get
                Return ResourceManager.GetString("M_NoticeConfigurationStateIdCannotNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeConfigurationStateNameCannotNull() As String
            Get
                Return ResourceManager.GetString("M_NoticeConfigurationStateNameCannotNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeCurrentDefaultView() As String
            Get
                Return ResourceManager.GetString("M_NoticeCurrentDefaultView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeDate() As String
            Get
                Return ResourceManager.GetString("M_NoticeDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeDocument() As String
            Get
                Return ResourceManager.GetString("M_NoticeDocument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticePeople() As String
            Get
                Return ResourceManager.GetString("M_NoticePeople", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoticeTitleMayBeTooLongPReenter() As String
            Get
                Return ResourceManager.GetString("M_NoticeTitleMayBeTooLongPReenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notindatadir() As String
            Get
                Return ResourceManager.GetString("M_notindatadir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotInFile() As String
            Get
                Return ResourceManager.GetString("M_NotInFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotInstallNetWorkcard() As String
            Get
                Return ResourceManager.GetString("M_NotInstallNetWorkcard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotInSystemHadDesignViewSetToDefaultView() As String
            Get
                Return ResourceManager.GetString("M_NotInSystemHadDesignViewSetToDefaultView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noTitle() As String
            Get
                Return ResourceManager.GetString("M_noTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notmovetar() As String
            Get
                Return ResourceManager.GetString("M_notmovetar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notorigifile() As String
            Get
                Return ResourceManager.GetString("M_notorigifile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notpermtoviewobj() As String
            Get
                Return ResourceManager.GetString("M_notpermtoviewobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notpermtoviewps() As String
            Get
                Return ResourceManager.GetString("M_notpermtoviewps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notrelcurr() As String
            Get
                Return ResourceManager.GetString("M_notrelcurr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotSelectAnySunbPartPReselect() As String
            Get
                Return ResourceManager.GetString("M_NotSelectAnySunbPartPReselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notsetlt() As String
            Get
                Return ResourceManager.GetString("M_notsetlt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notsetobjclabindautho() As String
            Get
                Return ResourceManager.GetString("M_notsetobjclabindautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotSetWorkPathPSetFirst() As String
            Get
                Return ResourceManager.GetString("M_NotSetWorkPathPSetFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notsupimgdocsigh() As String
            Get
                Return ResourceManager.GetString("M_notsupimgdocsigh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nottucladefpro() As String
            Get
                Return ResourceManager.GetString("M_nottucladefpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notupdate() As String
            Get
                Return ResourceManager.GetString("M_notupdate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotUpdateVersion() As String
            Get
                Return ResourceManager.GetString("M_NotUpdateVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NotUpdPartStruOrExtDrawInfor() As String
            Get
                Return ResourceManager.GetString("M_NotUpdPartStruOrExtDrawInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_notxtannoinfor() As String
            Get
                Return ResourceManager.GetString("M_notxtannoinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NoUpdSignFile() As String
            Get
                Return ResourceManager.GetString("M_NoUpdSignFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nouploaderpfile() As String
            Get
                Return ResourceManager.GetString("M_nouploaderpfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noUseSerCsa() As String
            Get
                Return ResourceManager.GetString("M_noUseSerCsa", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noviewautho() As String
            Get
                Return ResourceManager.GetString("M_noviewautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_noviewpermis() As String
            Get
                Return ResourceManager.GetString("M_noviewpermis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nqxctfeiqorstartsystnop() As String
            Get
                Return ResourceManager.GetString("M_nqxctfeiqorstartsystnop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NScFNSv() As String
            Get
                Return ResourceManager.GetString("M_NScFNSv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NSlctSpcPReSet() As String
            Get
                Return ResourceManager.GetString("M_NSlctSpcPReSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NStgQxNOp() As String
            Get
                Return ResourceManager.GetString("M_NStgQxNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NT() As String
            Get
                Return ResourceManager.GetString("M_NT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NTypeNOp() As String
            Get
                Return ResourceManager.GetString("M_NTypeNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NUGNJT() As String
            Get
                Return ResourceManager.GetString("M_NUGNJT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NullImpStp() As String
            Get
                Return ResourceManager.GetString("M_NullImpStp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NullInputSerch() As String
            Get
                Return ResourceManager.GetString("M_NullInputSerch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_nullPath() As String
            Get
                Return ResourceManager.GetString("M_nullPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberChange() As String
            Get
                Return ResourceManager.GetString("M_NumberChange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberIs() As String
            Get
                Return ResourceManager.GetString("M_NumberIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberIsFigure() As String
            Get
                Return ResourceManager.GetString("M_NumberIsFigure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberModify() As String
            Get
                Return ResourceManager.GetString("M_NumberModify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberOfErr() As String
            Get
                Return ResourceManager.GetString("M_NumberOfErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumberValue() As String
            Get
                Return ResourceManager.GetString("M_NumberValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumMustDigPCk() As String
            Get
                Return ResourceManager.GetString("M_NumMustDigPCk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumNDigNOp() As String
            Get
                Return ResourceManager.GetString("M_NumNDigNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NumNNOp() As String
            Get
                Return ResourceManager.GetString("M_NumNNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NViewTheTQx() As String
            Get
                Return ResourceManager.GetString("M_NViewTheTQx", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NViewTqxNOp() As String
            Get
                Return ResourceManager.GetString("M_NViewTqxNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NwBTNLd() As String
            Get
                Return ResourceManager.GetString("M_NwBTNLd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_NWinrarNProe() As String
            Get
                Return ResourceManager.GetString("M_NWinrarNProe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjAttriEdit() As String
            Get
                Return ResourceManager.GetString("M_ObjAttriEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objauthoopinval() As String
            Get
                Return ResourceManager.GetString("M_objauthoopinval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjCountInformation() As String
            Get
                Return ResourceManager.GetString("M_ObjCountInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objectquery() As String
            Get
                Return ResourceManager.GetString("M_objectquery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objectSeclevModi() As String
            Get
                Return ResourceManager.GetString("M_objectSeclevModi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjHadExistPReselect() As String
            Get
                Return ResourceManager.GetString("M_ObjHadExistPReselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjHadFeiqNR() As String
            Get
                Return ResourceManager.GetString("M_ObjHadFeiqNR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjId() As String
            Get
                Return ResourceManager.GetString("M_ObjId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjID1() As String
            Get
                Return ResourceManager.GetString("M_ObjID1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjImpError() As String
            Get
                Return ResourceManager.GetString("M_ObjImpError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjList() As String
            Get
                Return ResourceManager.GetString("M_ObjList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjName() As String
            Get
                Return ResourceManager.GetString("M_ObjName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objnobindtar() As String
            Get
                Return ResourceManager.GetString("M_objnobindtar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objnorelproins() As String
            Get
                Return ResourceManager.GetString("M_objnorelproins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_objnousetemcheck() As String
            Get
                Return ResourceManager.GetString("M_objnousetemcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObjVersion() As String
            Get
                Return ResourceManager.GetString("M_ObjVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_obtaindwpath() As String
            Get
                Return ResourceManager.GetString("M_obtaindwpath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ObtainUpgrInstallPathListErr() As String
            Get
                Return ResourceManager.GetString("M_ObtainUpgrInstallPathListErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OccurOneMoreSubPartPCheck() As String
            Get
                Return ResourceManager.GetString("M_OccurOneMoreSubPartPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_of() As String
            Get
                Return ResourceManager.GetString("M_of", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ofcontlist() As String
            Get
                Return ResourceManager.GetString("M_ofcontlist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfficeSignaturePoint() As String
            Get
                Return ResourceManager.GetString("M_OfficeSignaturePoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfParentPart() As String
            Get
                Return ResourceManager.GetString("M_OfParentPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfProStru() As String
            Get
                Return ResourceManager.GetString("M_OfProStru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfQanIsNumber() As String
            Get
                Return ResourceManager.GetString("M_OfQanIsNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfRelfail() As String
            Get
                Return ResourceManager.GetString("M_OfRelfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfRelProperty() As String
            Get
                Return ResourceManager.GetString("M_OfRelProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfRelSucc() As String
            Get
                Return ResourceManager.GetString("M_OfRelSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfSteps() As String
            Get
                Return ResourceManager.GetString("M_OfSteps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ofsub() As String
            Get
                Return ResourceManager.GetString("M_ofsub", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfSubPart() As String
            Get
                Return ResourceManager.GetString("M_OfSubPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfTypeNotAddCheck() As String
            Get
                Return ResourceManager.GetString("M_OfTypeNotAddCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OfWork() As String
            Get
                Return ResourceManager.GetString("M_OfWork", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_omSender() As String
            Get
                Return ResourceManager.GetString("M_omSender", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_omsendTime() As String
            Get
                Return ResourceManager.GetString("M_omsendTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OneTOnlyNoticeOneVersionPCheck() As String
            Get
                Return ResourceManager.GetString("M_OneTOnlyNoticeOneVersionPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OnlyAllowToDelSelfCreateTemOrSaDel() As String
            Get
                Return ResourceManager.GetString("M_OnlyAllowToDelSelfCreateTemOrSaDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OpenExcelPoint() As String
            Get
                Return ResourceManager.GetString("M_OpenExcelPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OpenningDataDirPleaseWait() As String
            Get
                Return ResourceManager.GetString("M_OpenningDataDirPleaseWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_opensignfile() As String
            Get
                Return ResourceManager.GetString("M_opensignfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OperationObId() As String
            Get
                Return ResourceManager.GetString("M_OperationObId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OperationObjName() As String
            Get
                Return ResourceManager.GetString("M_OperationObjName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OperationObjType() As String
            Get
                Return ResourceManager.GetString("M_OperationObjType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_operfailed() As String
            Get
                Return ResourceManager.GetString("M_operfailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_opinval() As String
            Get
                Return ResourceManager.GetString("M_opinval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OProdCreaNextlevelofassOrder() As String
            Get
                Return ResourceManager.GetString("M_OProdCreaNextlevelofassOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_optionallen() As String
            Get
                Return ResourceManager.GetString("M_optionallen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionalPartGroupAllNSubPart() As String
            Get
                Return ResourceManager.GetString("M_OptionalPartGroupAllNSubPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionalPartGroupSelect() As String
            Get
                Return ResourceManager.GetString("M_OptionalPartGroupSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionalPartName() As String
            Get
                Return ResourceManager.GetString("M_OptionalPartName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_optionalvalue() As String
            Get
                Return ResourceManager.GetString("M_optionalvalue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionalValueId() As String
            Get
                Return ResourceManager.GetString("M_OptionalValueId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionalValueValue() As String
            Get
                Return ResourceManager.GetString("M_OptionalValueValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OptionPartId() As String
            Get
                Return ResourceManager.GetString("M_OptionPartId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderBasicInformation() As String
            Get
                Return ResourceManager.GetString("M_OrderBasicInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderCreaComWheEOrderStru() As String
            Get
                Return ResourceManager.GetString("M_OrderCreaComWheEOrderStru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderDescription() As String
            Get
                Return ResourceManager.GetString("M_OrderDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderDifferenceList() As String
            Get
                Return ResourceManager.GetString("M_OrderDifferenceList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderDifferenceSummary() As String
            Get
                Return ResourceManager.GetString("M_OrderDifferenceSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderEdit() As String
            Get
                Return ResourceManager.GetString("M_OrderEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderFolder() As String
            Get
                Return ResourceManager.GetString("M_OrderFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderHadExistOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_OrderHadExistOperationInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderHadLockedCannotModifyOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_OrderHadLockedCannotModifyOperationInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderId() As String
            Get
                Return ResourceManager.GetString("M_OrderId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderIdCannotNullPSelectThenSave() As String
            Get
                Return ResourceManager.GetString("M_OrderIdCannotNullPSelectThenSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_OrderLockTime() As String
            Get
                Return ResourceManager.GetString("M_OrderLockTime", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
