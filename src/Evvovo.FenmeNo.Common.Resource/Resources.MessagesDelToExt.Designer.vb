Option Strict On
Option Explicit On

Namespace My.Resources
    
    Partial Friend Module Resources
        
        Friend ReadOnly Property M_DeleteOrderBOM() As String
            Get
                Return ResourceManager.GetString("M_DeleteOrderBOM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DeleteProduct() As String
            Get
                Return ResourceManager.GetString("M_DeleteProduct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DeleteProject() As String
            Get
                Return ResourceManager.GetString("M_DeleteProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DeleteSubclass() As String
            Get
                Return ResourceManager.GetString("M_DeleteSubclass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delfail() As String
            Get
                Return ResourceManager.GetString("M_delfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delfalirestem() As String
            Get
                Return ResourceManager.GetString("M_delfalirestem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelFavoritesT() As String
            Get
                Return ResourceManager.GetString("M_DelFavoritesT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delimgdocallver() As String
            Get
                Return ResourceManager.GetString("M_delimgdocallver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelMainProductErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelMainProductErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelModErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelModErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelModFailPRetryLater() As String
            Get
                Return ResourceManager.GetString("M_DelModFailPRetryLater", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelNested() As String
            Get
                Return ResourceManager.GetString("M_DelNested", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelNoticeDocument() As String
            Get
                Return ResourceManager.GetString("M_DelNoticeDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delobjautho() As String
            Get
                Return ResourceManager.GetString("M_delobjautho", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delobjindir() As String
            Get
                Return ResourceManager.GetString("M_delobjindir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelOccurError() As String
            Get
                Return ResourceManager.GetString("M_DelOccurError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delopfail() As String
            Get
                Return ResourceManager.GetString("M_delopfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelOr() As String
            Get
                Return ResourceManager.GetString("M_DelOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelOrder() As String
            Get
                Return ResourceManager.GetString("M_DelOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delOrgfail() As String
            Get
                Return ResourceManager.GetString("M_delOrgfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelPart() As String
            Get
                Return ResourceManager.GetString("M_DelPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delpartallver() As String
            Get
                Return ResourceManager.GetString("M_delpartallver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelPartAndVirtualPartRelationsThenDelView() As String
            Get
                Return ResourceManager.GetString("M_DelPartAndVirtualPartRelationsThenDelView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelPartDestProdStru() As String
            Get
                Return ResourceManager.GetString("M_DelPartDestProdStru", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelProductClass() As String
            Get
                Return ResourceManager.GetString("M_DelProductClass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelProductClassErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelProductClassErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelPropertyErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelPropertyErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delreport() As String
            Get
                Return ResourceManager.GetString("M_delreport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delreptem() As String
            Get
                Return ResourceManager.GetString("M_delreptem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelSlctTOr() As String
            Get
                Return ResourceManager.GetString("M_DelSlctTOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delsotcfail() As String
            Get
                Return ResourceManager.GetString("M_delsotcfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delsotctsucc() As String
            Get
                Return ResourceManager.GetString("M_delsotctsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelStructureRelationsThenDelView() As String
            Get
                Return ResourceManager.GetString("M_DelStructureRelationsThenDelView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delsuccess() As String
            Get
                Return ResourceManager.GetString("M_delsuccess", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delsumtypefail() As String
            Get
                Return ResourceManager.GetString("M_delsumtypefail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delsumtypesucc() As String
            Get
                Return ResourceManager.GetString("M_delsumtypesucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_delt() As String
            Get
                Return ResourceManager.GetString("M_delt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelT1() As String
            Get
                Return ResourceManager.GetString("M_DelT1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelT3() As String
            Get
                Return ResourceManager.GetString("M_DelT3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelTable() As String
            Get
                Return ResourceManager.GetString("M_DelTable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelTAndPartRelationsThenDelView() As String
            Get
                Return ResourceManager.GetString("M_DelTAndPartRelationsThenDelView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelTask() As String
            Get
                Return ResourceManager.GetString("M_DelTask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelTaskFailedErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelTaskFailedErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_deltempcompl() As String
            Get
                Return ResourceManager.GetString("M_deltempcompl", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_deltemsucc() As String
            Get
                Return ResourceManager.GetString("M_deltemsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelTTypeErrorReason() As String
            Get
                Return ResourceManager.GetString("M_DelTTypeErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DelWorkDesktopErrorOperationFailure() As String
            Get
                Return ResourceManager.GetString("M_DelWorkDesktopErrorOperationFailure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_descripnotnull() As String
            Get
                Return ResourceManager.GetString("M_descripnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_desfileerror() As String
            Get
                Return ResourceManager.GetString("M_desfileerror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_desiroleAuthori() As String
            Get
                Return ResourceManager.GetString("M_desiroleAuthori", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DetailD() As String
            Get
                Return ResourceManager.GetString("M_DetailD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DetailInvalCheckFail() As String
            Get
                Return ResourceManager.GetString("M_DetailInvalCheckFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DetailsIn() As String
            Get
                Return ResourceManager.GetString("M_DetailsIn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_detbarextnull() As String
            Get
                Return ResourceManager.GetString("M_detbarextnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DeteWheUpdateErr() As String
            Get
                Return ResourceManager.GetString("M_DeteWheUpdateErr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_devide() As String
            Get
                Return ResourceManager.GetString("M_devide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_di() As String
            Get
                Return ResourceManager.GetString("M_di", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DICF() As String
            Get
                Return ResourceManager.GetString("M_DICF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DictionaryDatabaseExistType() As String
            Get
                Return ResourceManager.GetString("M_DictionaryDatabaseExistType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_diffafter() As String
            Get
                Return ResourceManager.GetString("M_diffafter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_diffbefore() As String
            Get
                Return ResourceManager.GetString("M_diffbefore", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DifferenceSituation() As String
            Get
                Return ResourceManager.GetString("M_DifferenceSituation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DifferenceStructure() As String
            Get
                Return ResourceManager.GetString("M_DifferenceStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_diffversion() As String
            Get
                Return ResourceManager.GetString("M_diffversion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dischargemany() As String
            Get
                Return ResourceManager.GetString("M_dischargemany", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dischargeobject() As String
            Get
                Return ResourceManager.GetString("M_dischargeobject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Disigner() As String
            Get
                Return ResourceManager.GetString("M_Disigner", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_diskreselect() As String
            Get
                Return ResourceManager.GetString("M_diskreselect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DisPartSucc() As String
            Get
                Return ResourceManager.GetString("M_DisPartSucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DMngError() As String
            Get
                Return ResourceManager.GetString("M_DMngError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DNMatchNdDig() As String
            Get
                Return ResourceManager.GetString("M_DNMatchNdDig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DobjHad() As String
            Get
                Return ResourceManager.GetString("M_DobjHad", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_docknotaddcomm() As String
            Get
                Return ResourceManager.GetString("M_docknotaddcomm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Document() As String
            Get
                Return ResourceManager.GetString("M_Document", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DocumentIsSystemDocumentIfDel() As String
            Get
                Return ResourceManager.GetString("M_DocumentIsSystemDocumentIfDel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dontacccont() As String
            Get
                Return ResourceManager.GetString("M_dontacccont", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_donthavaincurr() As String
            Get
                Return ResourceManager.GetString("M_donthavaincurr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_donthavatarget() As String
            Get
                Return ResourceManager.GetString("M_donthavatarget", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DontHaveIn() As String
            Get
                Return ResourceManager.GetString("M_DontHaveIn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_downloadcom() As String
            Get
                Return ResourceManager.GetString("M_downloadcom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DownloadERPIntegrationFileFail() As String
            Get
                Return ResourceManager.GetString("M_DownloadERPIntegrationFileFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_downloadfail() As String
            Get
                Return ResourceManager.GetString("M_downloadfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_downloadfailure() As String
            Get
                Return ResourceManager.GetString("M_downloadfailure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DownLoadImgDocFail() As String
            Get
                Return ResourceManager.GetString("M_DownLoadImgDocFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_downloadsucc() As String
            Get
                Return ResourceManager.GetString("M_downloadsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_downloadtxt() As String
            Get
                Return ResourceManager.GetString("M_downloadtxt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DPRe() As String
            Get
                Return ResourceManager.GetString("M_DPRe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DrawingSignComplete() As String
            Get
                Return ResourceManager.GetString("M_DrawingSignComplete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DrawNoTitlebar() As String
            Get
                Return ResourceManager.GetString("M_DrawNoTitlebar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_drselect() As String
            Get
                Return ResourceManager.GetString("M_drselect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_DupPheno() As String
            Get
                Return ResourceManager.GetString("M_DupPheno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwcomsdwresu() As String
            Get
                Return ResourceManager.GetString("M_dwcomsdwresu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwfailimg() As String
            Get
                Return ResourceManager.GetString("M_dwfailimg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwfailresea() As String
            Get
                Return ResourceManager.GetString("M_dwfailresea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Dwg() As String
            Get
                Return ResourceManager.GetString("M_Dwg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwimgdocwait() As String
            Get
                Return ResourceManager.GetString("M_dwimgdocwait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwreptem() As String
            Get
                Return ResourceManager.GetString("M_dwreptem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwreptemfail() As String
            Get
                Return ResourceManager.GetString("M_dwreptemfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_dwsuccimg() As String
            Get
                Return ResourceManager.GetString("M_dwsuccimg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EctTotal() As String
            Get
                Return ResourceManager.GetString("M_EctTotal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_editobjclass() As String
            Get
                Return ResourceManager.GetString("M_editobjclass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EditPart() As String
            Get
                Return ResourceManager.GetString("M_EditPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EditProStruAuthoNotUpd() As String
            Get
                Return ResourceManager.GetString("M_EditProStruAuthoNotUpd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EditSimpleConfigurationCondition() As String
            Get
                Return ResourceManager.GetString("M_EditSimpleConfigurationCondition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_effect() As String
            Get
                Return ResourceManager.GetString("M_effect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EffStaNoUpdProStru() As String
            Get
                Return ResourceManager.GetString("M_EffStaNoUpdProStru", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_effstatusnotcheckin() As String
            Get
                Return ResourceManager.GetString("M_effstatusnotcheckin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_effstatusopinv() As String
            Get
                Return ResourceManager.GetString("M_effstatusopinv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_empowered() As String
            Get
                Return ResourceManager.GetString("M_empowered", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_emptyno() As String
            Get
                Return ResourceManager.GetString("M_emptyno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EndCompare() As String
            Get
                Return ResourceManager.GetString("M_EndCompare", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EndNotNumIdCantOutoPFillInManual() As String
            Get
                Return ResourceManager.GetString("M_EndNotNumIdCantOutoPFillInManual", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EnvironmentNoOpenObjectCantSave() As String
            Get
                Return ResourceManager.GetString("M_EnvironmentNoOpenObjectCantSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_eraddUser() As String
            Get
                Return ResourceManager.GetString("M_eraddUser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_erpintefileall() As String
            Get
                Return ResourceManager.GetString("M_erpintefileall", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_erpintefiled() As String
            Get
                Return ResourceManager.GetString("M_erpintefiled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCantDelSubPartParentPartNoCheckoutByCurrUser() As String
            Get
                Return ResourceManager.GetString("M_ErrCantDelSubPartParentPartNoCheckoutByCurrUser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCheckPartProwheCorr() As String
            Get
                Return ResourceManager.GetString("M_ErrCheckPartProwheCorr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCopyPart() As String
            Get
                Return ResourceManager.GetString("M_ErrCopyPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterFlowCodeCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterFlowCodeCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterFlowCodeLenCantOver32() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterFlowCodeLenCantOver32", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterFlowCodeLenOnlyIsHalfWidthNumber() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterFlowCodeLenOnlyIsHalfWidthNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterFlowCodeLenOnlyIsNumber() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterFlowCodeLenOnlyIsNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterLogoCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterLogoCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterLogoLenCantOver64() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterLogoLenCantOver64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterNoteLenCantOver255() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterNoteLenCantOver255", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterPrefixCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterPrefixCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrCounterPrefixLenCantOver32() As String
            Get
                Return ResourceManager.GetString("M_ErrCounterPrefixLenCantOver32", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrErrReason() As String
            Get
                Return ResourceManager.GetString("M_ErrErrReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errFtpstored() As String
            Get
                Return ResourceManager.GetString("M_errFtpstored", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrLogoLenCantOver64() As String
            Get
                Return ResourceManager.GetString("M_ErrLogoLenCantOver64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrMustSeleMAEFile() As String
            Get
                Return ResourceManager.GetString("M_ErrMustSeleMAEFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrNoCreaPart() As String
            Get
                Return ResourceManager.GetString("M_ErrNoCreaPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorCannotContainSpacePReinter() As String
            Get
                Return ResourceManager.GetString("M_ErrorCannotContainSpacePReinter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorCannotGetConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_ErrorCannotGetConfigurationVarGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorCannotGetTheConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_ErrorCannotGetTheConfigurationState", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorCannotSaveResult() As String
            Get
                Return ResourceManager.GetString("M_ErrorCannotSaveResult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorCasFram() As String
            Get
                Return ResourceManager.GetString("M_errorCasFram", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarGroupHadExistPCheckIfHaveTheSameName() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarGroupHadExistPCheckIfHaveTheSameName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarGroupNameCannotBeNumber() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarGroupNameCannotBeNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarGroupNameCannotNull() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarGroupNameCannotNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarHadExistPCheckIfHaveTheSameName() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarHadExistPCheckIfHaveTheSameName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarIdCannotBeNumber() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarIdCannotBeNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarIdCannotHaveSpace() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarIdCannotHaveSpace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorConfigurationVarNameCannotNull() As String
            Get
                Return ResourceManager.GetString("M_ErrorConfigurationVarNameCannotNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorDTbool() As String
            Get
                Return ResourceManager.GetString("M_errorDTbool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorGetValueCannotBeNull() As String
            Get
                Return ResourceManager.GetString("M_ErrorGetValueCannotBeNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("M_ErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorNotFindPart() As String
            Get
                Return ResourceManager.GetString("M_ErrorNotFindPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorNotSetOrderParameter() As String
            Get
                Return ResourceManager.GetString("M_ErrorNotSetOrderParameter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorNotSpecifiedConfigurationVarType() As String
            Get
                Return ResourceManager.GetString("M_ErrorNotSpecifiedConfigurationVarType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorNumberCannotBeNull() As String
            Get
                Return ResourceManager.GetString("M_ErrorNumberCannotBeNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorNumberCannotHaveSpace() As String
            Get
                Return ResourceManager.GetString("M_ErrorNumberCannotHaveSpace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorOptionalValueHadExist() As String
            Get
                Return ResourceManager.GetString("M_ErrorOptionalValueHadExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorPartHadExist() As String
            Get
                Return ResourceManager.GetString("M_ErrorPartHadExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorPCheckSummaryConditionIfCorrect() As String
            Get
                Return ResourceManager.GetString("M_ErrorPCheckSummaryConditionIfCorrect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorPCheckSummaryConditionIfCorrectReason() As String
            Get
                Return ResourceManager.GetString("M_ErrorPCheckSummaryConditionIfCorrectReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorPLLength() As String
            Get
                Return ResourceManager.GetString("M_errorPLLength", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorPlnotnull() As String
            Get
                Return ResourceManager.GetString("M_errorPlnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorPNLength() As String
            Get
                Return ResourceManager.GetString("M_errorPNLength", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errorPNnotnull() As String
            Get
                Return ResourceManager.GetString("M_errorPNnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorProductNoConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_ErrorProductNoConfigurationState", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrorReason() As String
            Get
                Return ResourceManager.GetString("M_ErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrPart() As String
            Get
                Return ResourceManager.GetString("M_ErrPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProBCLnotnull() As String
            Get
                Return ResourceManager.GetString("M_errProBCLnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProBClogonot64() As String
            Get
                Return ResourceManager.GetString("M_errProBClogonot64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProBCnamenot64() As String
            Get
                Return ResourceManager.GetString("M_errProBCnamenot64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProBCNnotnull() As String
            Get
                Return ResourceManager.GetString("M_errProBCNnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProSCNno64() As String
            Get
                Return ResourceManager.GetString("M_errProSCNno64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errProSCNnotnull() As String
            Get
                Return ResourceManager.GetString("M_errProSCNnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errReason() As String
            Get
                Return ResourceManager.GetString("M_errReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrThisFileNotCurrPartInfor() As String
            Get
                Return ResourceManager.GetString("M_ErrThisFileNotCurrPartInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errTulnamenotnull() As String
            Get
                Return ResourceManager.GetString("M_errTulnamenotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errTulogonot64() As String
            Get
                Return ResourceManager.GetString("M_errTulogonot64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errTulogonotnull() As String
            Get
                Return ResourceManager.GetString("M_errTulogonotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_errTunamenot64() As String
            Get
                Return ResourceManager.GetString("M_errTunamenot64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ErrViewNameCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_ErrViewNameCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_EveryPage() As String
            Get
                Return ResourceManager.GetString("M_EveryPage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_excel() As String
            Get
                Return ResourceManager.GetString("M_excel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExcelGridSignaturePoint() As String
            Get
                Return ResourceManager.GetString("M_ExcelGridSignaturePoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExcelImpERsn() As String
            Get
                Return ResourceManager.GetString("M_ExcelImpERsn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExcelSignaturePoint() As String
            Get
                Return ResourceManager.GetString("M_ExcelSignaturePoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExcepErrorPTryAgain() As String
            Get
                Return ResourceManager.GetString("M_ExcepErrorPTryAgain", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_excuexe() As String
            Get
                Return ResourceManager.GetString("M_excuexe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exenotExist() As String
            Get
                Return ResourceManager.GetString("M_exenotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exeocuchefail() As String
            Get
                Return ResourceManager.GetString("M_exeocuchefail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_existdoctype() As String
            Get
                Return ResourceManager.GetString("M_existdoctype", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_existnotmovetar() As String
            Get
                Return ResourceManager.GetString("M_existnotmovetar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_existtunewno() As String
            Get
                Return ResourceManager.GetString("M_existtunewno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExistWFofSameIdCheck() As String
            Get
                Return ResourceManager.GetString("M_ExistWFofSameIdCheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_expDate() As String
            Get
                Return ResourceManager.GetString("M_expDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_expexcintefileerr() As String
            Get
                Return ResourceManager.GetString("M_expexcintefileerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_expimaerror() As String
            Get
                Return ResourceManager.GetString("M_expimaerror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exporgerror() As String
            Get
                Return ResourceManager.GetString("M_exporgerror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Export() As String
            Get
                Return ResourceManager.GetString("M_Export", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exportComplete() As String
            Get
                Return ResourceManager.GetString("M_exportComplete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exporterror() As String
            Get
                Return ResourceManager.GetString("M_exporterror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExportFailSpecficReason() As String
            Get
                Return ResourceManager.GetString("M_ExportFailSpecficReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExportToExcel() As String
            Get
                Return ResourceManager.GetString("M_ExportToExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exporttxt() As String
            Get
                Return ResourceManager.GetString("M_exporttxt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_expreperror() As String
            Get
                Return ResourceManager.GetString("M_expreperror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_exProject() As String
            Get
                Return ResourceManager.GetString("M_exProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extdefaulttem() As String
            Get
                Return ResourceManager.GetString("M_extdefaulttem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extendday() As String
            Get
                Return ResourceManager.GetString("M_extendday", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExtendedOrWillExpireSoon() As String
            Get
                Return ResourceManager.GetString("M_ExtendedOrWillExpireSoon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExtendPro() As String
            Get
                Return ResourceManager.GetString("M_ExtendPro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extfileextnotcorr() As String
            Get
                Return ResourceManager.GetString("M_extfileextnotcorr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extfilefailcheck() As String
            Get
                Return ResourceManager.GetString("M_extfilefailcheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extfilefailresean() As String
            Get
                Return ResourceManager.GetString("M_extfilefailresean", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExtPartClassifyIs() As String
            Get
                Return ResourceManager.GetString("M_ExtPartClassifyIs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExtractFailCkSOr() As String
            Get
                Return ResourceManager.GetString("M_ExtractFailCkSOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_extractionerror() As String
            Get
                Return ResourceManager.GetString("M_extractionerror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ExtractionTempDownloadFailIntegNotbeUsedContactSysadmin() As String
            Get
                Return ResourceManager.GetString("M_ExtractionTempDownloadFailIntegNotbeUsedContactSysadmin", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
