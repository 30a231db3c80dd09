Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources
        
        Friend ReadOnly Property M_InitializationPartTypeInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationPartTypeInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InitializationSysAuthorityInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationSysAuthorityInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InitializationUserInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationUserInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InitializationViewTypeInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationViewTypeInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InitializeCounterTypeErrorReasons() As String
            Get
                Return ResourceManager.GetString("M_InitializeCounterTypeErrorReasons", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_initidataerr() As String
            Get
                Return ResourceManager.GetString("M_initidataerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InModSpecifiedChargePerson() As String
            Get
                Return ResourceManager.GetString("M_InModSpecifiedChargePerson", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InPof() As String
            Get
                Return ResourceManager.GetString("M_InPof", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InProduct() As String
            Get
                Return ResourceManager.GetString("M_InProduct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputConfigurationCondition() As String
            Get
                Return ResourceManager.GetString("M_InputConfigurationCondition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputConfigurationVarGroupName() As String
            Get
                Return ResourceManager.GetString("M_InputConfigurationVarGroupName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputDataErr() As String
            Get
                Return ResourceManager.GetString("M_InputDataErr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputFilesNm() As String
            Get
                Return ResourceManager.GetString("M_InputFilesNm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputID() As String
            Get
                Return ResourceManager.GetString("M_inputID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputnew() As String
            Get
                Return ResourceManager.GetString("M_inputnew", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputNewStruInfor() As String
            Get
                Return ResourceManager.GetString("M_InputNewStruInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputnumtoobig() As String
            Get
                Return ResourceManager.GetString("M_inputnumtoobig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputPositionNotExist() As String
            Get
                Return ResourceManager.GetString("M_InputPositionNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputproname() As String
            Get
                Return ResourceManager.GetString("M_inputproname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputPWInconReEnter() As String
            Get
                Return ResourceManager.GetString("M_InputPWInconReEnter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InputQanNotInCorr() As String
            Get
                Return ResourceManager.GetString("M_InputQanNotInCorr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputselecond() As String
            Get
                Return ResourceManager.GetString("M_inputselecond", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputSername() As String
            Get
                Return ResourceManager.GetString("M_inputSername", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputtemname() As String
            Get
                Return ResourceManager.GetString("M_inputtemname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_inputworkflowid() As String
            Get
                Return ResourceManager.GetString("M_inputworkflowid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InRunSpecifiedChargePerson() As String
            Get
                Return ResourceManager.GetString("M_InRunSpecifiedChargePerson", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Insert() As String
            Get
                Return ResourceManager.GetString("M_Insert", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InsertPersonalFolderDocStructureErrReason() As String
            Get
                Return ResourceManager.GetString("M_InsertPersonalFolderDocStructureErrReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_insertspfail() As String
            Get
                Return ResourceManager.GetString("M_insertspfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_instorexistimg() As String
            Get
                Return ResourceManager.GetString("M_instorexistimg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_instorexistpart() As String
            Get
                Return ResourceManager.GetString("M_instorexistpart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InSubPart() As String
            Get
                Return ResourceManager.GetString("M_InSubPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IntegratedFileErr() As String
            Get
                Return ResourceManager.GetString("M_IntegratedFileErr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_intemsetfbstep() As String
            Get
                Return ResourceManager.GetString("M_intemsetfbstep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_intemspecleader() As String
            Get
                Return ResourceManager.GetString("M_intemspecleader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InternalCodeHadExhausted() As String
            Get
                Return ResourceManager.GetString("M_InternalCodeHadExhausted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_intheproject() As String
            Get
                Return ResourceManager.GetString("M_intheproject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_intNolink() As String
            Get
                Return ResourceManager.GetString("M_intNolink", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_InTType() As String
            Get
                Return ResourceManager.GetString("M_InTType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Invalid() As String
            Get
                Return ResourceManager.GetString("M_Invalid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IPover() As String
            Get
                Return ResourceManager.GetString("M_IPover", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IsDelBoard() As String
            Get
                Return ResourceManager.GetString("M_IsDelBoard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IsMchLSTal() As String
            Get
                Return ResourceManager.GetString("M_IsMchLSTal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IsnotEmpty() As String
            Get
                Return ResourceManager.GetString("M_IsnotEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_isobtaining() As String
            Get
                Return ResourceManager.GetString("M_isobtaining", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_IsPro() As String
            Get
                Return ResourceManager.GetString("M_IsPro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_isshortcutreobj() As String
            Get
                Return ResourceManager.GetString("M_isshortcutreobj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_issource() As String
            Get
                Return ResourceManager.GetString("M_issource", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_istask() As String
            Get
                Return ResourceManager.GetString("M_istask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ItemIdIsNullNoStorage() As String
            Get
                Return ResourceManager.GetString("M_ItemIdIsNullNoStorage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_J() As String
            Get
                Return ResourceManager.GetString("M_J", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_JudgPartClassify() As String
            Get
                Return ResourceManager.GetString("M_JudgPartClassify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_KeepTheSelectConfigurationVarValue() As String
            Get
                Return ResourceManager.GetString("M_KeepTheSelectConfigurationVarValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LAndTRFail() As String
            Get
                Return ResourceManager.GetString("M_LAndTRFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LatestVersionDetectedFailure() As String
            Get
                Return ResourceManager.GetString("M_LatestVersionDetectedFailure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LayerFatherPartIs() As String
            Get
                Return ResourceManager.GetString("M_LayerFatherPartIs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LBOMFail() As String
            Get
                Return ResourceManager.GetString("M_LBOMFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LBOMScs() As String
            Get
                Return ResourceManager.GetString("M_LBOMScs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LCF() As String
            Get
                Return ResourceManager.GetString("M_LCF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_lclaLogonotnull() As String
            Get
                Return ResourceManager.GetString("M_lclaLogonotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_leaderisnotnull() As String
            Get
                Return ResourceManager.GetString("M_leaderisnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LenCantnull() As String
            Get
                Return ResourceManager.GetString("M_LenCantnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LenCantOver64() As String
            Get
                Return ResourceManager.GetString("M_LenCantOver64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LenMustbeInt() As String
            Get
                Return ResourceManager.GetString("M_LenMustbeInt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LFIdNNOp() As String
            Get
                Return ResourceManager.GetString("M_LFIdNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LFLNCgNOp() As String
            Get
                Return ResourceManager.GetString("M_LFLNCgNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LFLNNOp() As String
            Get
                Return ResourceManager.GetString("M_LFLNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LFSIdSmNOp() As String
            Get
                Return ResourceManager.GetString("M_LFSIdSmNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LidIs() As String
            Get
                Return ResourceManager.GetString("M_LidIs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LigrhtweightTUploadFailed() As String
            Get
                Return ResourceManager.GetString("M_LigrhtweightTUploadFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LImpNOp() As String
            Get
                Return ResourceManager.GetString("M_LImpNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineAndD() As String
            Get
                Return ResourceManager.GetString("M_LineAndD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineAppCycleCheDetCont() As String
            Get
                Return ResourceManager.GetString("M_LineAppCycleCheDetCont", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineCPart() As String
            Get
                Return ResourceManager.GetString("M_LineCPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineMustInput() As String
            Get
                Return ResourceManager.GetString("M_LineMustInput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineNoPartId() As String
            Get
                Return ResourceManager.GetString("M_LineNoPartId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineNoPartType() As String
            Get
                Return ResourceManager.GetString("M_LineNoPartType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LinePart() As String
            Get
                Return ResourceManager.GetString("M_LinePart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineQanIsNull() As String
            Get
                Return ResourceManager.GetString("M_LineQanIsNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LineRecord() As String
            Get
                Return ResourceManager.GetString("M_LineRecord", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listChopartid() As String
            Get
                Return ResourceManager.GetString("M_listChopartid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listChopartname() As String
            Get
                Return ResourceManager.GetString("M_listChopartname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listChopartnumb() As String
            Get
                Return ResourceManager.GetString("M_listChopartnumb", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listChotuname() As String
            Get
                Return ResourceManager.GetString("M_listChotuname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listinformano() As String
            Get
                Return ResourceManager.GetString("M_listinformano", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_listSysname() As String
            Get
                Return ResourceManager.GetString("M_listSysname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LitVerofDeteCheckoutCom() As String
            Get
                Return ResourceManager.GetString("M_LitVerofDeteCheckoutCom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LLIdNNOp() As String
            Get
                Return ResourceManager.GetString("M_LLIdNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LLNmNNOp() As String
            Get
                Return ResourceManager.GetString("M_LLNmNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LLTypeENNOp() As String
            Get
                Return ResourceManager.GetString("M_LLTypeENNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LLTypeNNOp() As String
            Get
                Return ResourceManager.GetString("M_LLTypeNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LNew() As String
            Get
                Return ResourceManager.GetString("M_LNew", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LNewLId() As String
            Get
                Return ResourceManager.GetString("M_LNewLId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LNewT() As String
            Get
                Return ResourceManager.GetString("M_LNewT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LnmIs() As String
            Get
                Return ResourceManager.GetString("M_LnmIs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LNNRT() As String
            Get
                Return ResourceManager.GetString("M_LNNRT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LNullNOp() As String
            Get
                Return ResourceManager.GetString("M_LNullNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_loaddataerr() As String
            Get
                Return ResourceManager.GetString("M_loaddataerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LoadDataErrorCheckModelToolSlctValueSet() As String
            Get
                Return ResourceManager.GetString("M_LoadDataErrorCheckModelToolSlctValueSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_loadingoperror() As String
            Get
                Return ResourceManager.GetString("M_loadingoperror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LoadPersonFolderTFailedReason() As String
            Get
                Return ResourceManager.GetString("M_LoadPersonFolderTFailedReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_loadsubnodeerr() As String
            Get
                Return ResourceManager.GetString("M_loadsubnodeerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LoadTFailedReason() As String
            Get
                Return ResourceManager.GetString("M_LoadTFailedReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LObjIdNNOp() As String
            Get
                Return ResourceManager.GetString("M_LObjIdNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LObjIERs() As String
            Get
                Return ResourceManager.GetString("M_LObjIERs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LockOrder() As String
            Get
                Return ResourceManager.GetString("M_LockOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LockOrUnlockOrder() As String
            Get
                Return ResourceManager.GetString("M_LockOrUnlockOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LockSucc() As String
            Get
                Return ResourceManager.GetString("M_LockSucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LockTime() As String
            Get
                Return ResourceManager.GetString("M_LockTime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_logClear() As String
            Get
                Return ResourceManager.GetString("M_logClear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_logging() As String
            Get
                Return ResourceManager.GetString("M_logging", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_loginfail() As String
            Get
                Return ResourceManager.GetString("M_loginfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Logout() As String
            Get
                Return ResourceManager.GetString("M_Logout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_logsave() As String
            Get
                Return ResourceManager.GetString("M_logsave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_long() As String
            Get
                Return ResourceManager.GetString("M_long", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LookoverPdmExtInforFile() As String
            Get
                Return ResourceManager.GetString("M_LookoverPdmExtInforFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LOpNP() As String
            Get
                Return ResourceManager.GetString("M_LOpNP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LOpRNPdc() As String
            Get
                Return ResourceManager.GetString("M_LOpRNPdc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LOrTNull() As String
            Get
                Return ResourceManager.GetString("M_LOrTNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LPdc() As String
            Get
                Return ResourceManager.GetString("M_LPdc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LProductNullNOp() As String
            Get
                Return ResourceManager.GetString("M_LProductNullNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LReNew() As String
            Get
                Return ResourceManager.GetString("M_LReNew", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LRenewT() As String
            Get
                Return ResourceManager.GetString("M_LRenewT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LSIdNNOp() As String
            Get
                Return ResourceManager.GetString("M_LSIdNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LSIE() As String
            Get
                Return ResourceManager.GetString("M_LSIE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LSLNNOp() As String
            Get
                Return ResourceManager.GetString("M_LSLNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LSMchFau() As String
            Get
                Return ResourceManager.GetString("M_LSMchFau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LSon() As String
            Get
                Return ResourceManager.GetString("M_LSon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTFlNNOp() As String
            Get
                Return ResourceManager.GetString("M_LTFlNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTIdNNOp() As String
            Get
                Return ResourceManager.GetString("M_LTIdNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTNmNExistNOp() As String
            Get
                Return ResourceManager.GetString("M_LTNmNExistNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTNmNNOp() As String
            Get
                Return ResourceManager.GetString("M_LTNmNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTScECkOr() As String
            Get
                Return ResourceManager.GetString("M_LTScECkOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTScScs() As String
            Get
                Return ResourceManager.GetString("M_LTScScs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTTypeNNOp() As String
            Get
                Return ResourceManager.GetString("M_LTTypeNNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_LTypNullPCk() As String
            Get
                Return ResourceManager.GetString("M_LTypNullPCk", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ma() As String
            Get
                Return ResourceManager.GetString("M_ma", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_maindocviewcho() As String
            Get
                Return ResourceManager.GetString("M_maindocviewcho", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ManagementOfProject() As String
            Get
                Return ResourceManager.GetString("M_ManagementOfProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MarkRe() As String
            Get
                Return ResourceManager.GetString("M_MarkRe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Matching() As String
            Get
                Return ResourceManager.GetString("M_Matching", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_mathoperanotnull() As String
            Get
                Return ResourceManager.GetString("M_mathoperanotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MchLSTal() As String
            Get
                Return ResourceManager.GetString("M_MchLSTal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MchLTal() As String
            Get
                Return ResourceManager.GetString("M_MchLTal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MergPartComAgaStor() As String
            Get
                Return ResourceManager.GetString("M_MergPartComAgaStor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_mesInfor() As String
            Get
                Return ResourceManager.GetString("M_mesInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_mesNum() As String
            Get
                Return ResourceManager.GetString("M_mesNum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Min() As String
            Get
                Return ResourceManager.GetString("M_Min", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModErrorCannotGetPrintFieldInformation() As String
            Get
                Return ResourceManager.GetString("M_ModErrorCannotGetPrintFieldInformation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModIdAndNameBothNotNull() As String
            Get
                Return ResourceManager.GetString("M_ModIdAndNameBothNotNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyConfigurationCondition() As String
            Get
                Return ResourceManager.GetString("M_ModifyConfigurationCondition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_ModifyConfigurationVarGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyConfigurationVarGroupName() As String
            Get
                Return ResourceManager.GetString("M_ModifyConfigurationVarGroupName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyConfigurationVarOptional() As String
            Get
                Return ResourceManager.GetString("M_ModifyConfigurationVarOptional", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyFailed() As String
            Get
                Return ResourceManager.GetString("M_ModifyFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyOccurError() As String
            Get
                Return ResourceManager.GetString("M_ModifyOccurError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyOrder() As String
            Get
                Return ResourceManager.GetString("M_ModifyOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyProductSubclassNameToBe() As String
            Get
                Return ResourceManager.GetString("M_ModifyProductSubclassNameToBe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModifyTFail() As String
            Get
                Return ResourceManager.GetString("M_ModifyTFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModiPart() As String
            Get
                Return ResourceManager.GetString("M_ModiPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModLoadFailure() As String
            Get
                Return ResourceManager.GetString("M_ModLoadFailure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ModNameHadExistReenter() As String
            Get
                Return ResourceManager.GetString("M_ModNameHadExistReenter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MoreLong() As String
            Get
                Return ResourceManager.GetString("M_MoreLong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_mouseupclickerr() As String
            Get
                Return ResourceManager.GetString("M_mouseupclickerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MTableDi() As String
            Get
                Return ResourceManager.GetString("M_MTableDi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MultiObject() As String
            Get
                Return ResourceManager.GetString("M_MultiObject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MustInputNumberic() As String
            Get
                Return ResourceManager.GetString("M_MustInputNumberic", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MustSlctS() As String
            Get
                Return ResourceManager.GetString("M_MustSlctS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MustSlctTwoVsCmpr() As String
            Get
                Return ResourceManager.GetString("M_MustSlctTwoVsCmpr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_MViewAutoSpreadFail() As String
            Get
                Return ResourceManager.GetString("M_MViewAutoSpreadFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NAdmNDel() As String
            Get
                Return ResourceManager.GetString("M_NAdmNDel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NameHadExistPReenterNewFolderName() As String
            Get
                Return ResourceManager.GetString("M_NameHadExistPReenterNewFolderName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_nameisnotnull() As String
            Get
                Return ResourceManager.GetString("M_nameisnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_namelenover64() As String
            Get
                Return ResourceManager.GetString("M_namelenover64", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NameNotAllowEmpty() As String
            Get
                Return ResourceManager.GetString("M_NameNotAllowEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_namenotnull() As String
            Get
                Return ResourceManager.GetString("M_namenotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NBeUsedByAnyL() As String
            Get
                Return ResourceManager.GetString("M_NBeUsedByAnyL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NBoardQxNOp() As String
            Get
                Return ResourceManager.GetString("M_NBoardQxNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NBwPthPSet() As String
            Get
                Return ResourceManager.GetString("M_NBwPthPSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NCatF() As String
            Get
                Return ResourceManager.GetString("M_NCatF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NCgNBOM() As String
            Get
                Return ResourceManager.GetString("M_NCgNBOM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NChgNOp() As String
            Get
                Return ResourceManager.GetString("M_NChgNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NChgTNR() As String
            Get
                Return ResourceManager.GetString("M_NChgTNR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NDefineExtraRSoCn() As String
            Get
                Return ResourceManager.GetString("M_NDefineExtraRSoCn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ndelqxnop() As String
            Get
                Return ResourceManager.GetString("M_ndelqxnop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewCounterType() As String
            Get
                Return ResourceManager.GetString("M_NewCounterType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newdefinesoft() As String
            Get
                Return ResourceManager.GetString("M_newdefinesoft", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewELProOr() As String
            Get
                Return ResourceManager.GetString("M_NewELProOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newfiletypesucc() As String
            Get
                Return ResourceManager.GetString("M_newfiletypesucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newfoldtem() As String
            Get
                Return ResourceManager.GetString("M_newfoldtem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewMesTime() As String
            Get
                Return ResourceManager.GetString("M_NewMesTime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewModErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewModErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newobjautho() As String
            Get
                Return ResourceManager.GetString("M_newobjautho", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewOrder() As String
            Get
                Return ResourceManager.GetString("M_NewOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewPartIdNotSameCopypartId() As String
            Get
                Return ResourceManager.GetString("M_NewPartIdNotSameCopypartId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewPdc() As String
            Get
                Return ResourceManager.GetString("M_NewPdc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewPersonFolderErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewPersonFolderErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewProductClassFileErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewProductClassFileErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewProductMainTypeFileErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewProductMainTypeFileErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewPropertyFileErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewPropertyFileErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newprosucc() As String
            Get
                Return ResourceManager.GetString("M_newprosucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_News() As String
            Get
                Return ResourceManager.GetString("M_News", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewScs() As String
            Get
                Return ResourceManager.GetString("M_NewScs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewStruInfor() As String
            Get
                Return ResourceManager.GetString("M_NewStruInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newtaskfail() As String
            Get
                Return ResourceManager.GetString("M_newtaskfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_newtasksucc() As String
            Get
                Return ResourceManager.GetString("M_newtasksucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewTENOp() As String
            Get
                Return ResourceManager.GetString("M_NewTENOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewTFnsh() As String
            Get
                Return ResourceManager.GetString("M_NewTFnsh", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NewTTypeFileErrorReason() As String
            Get
                Return ResourceManager.GetString("M_NewTTypeFileErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NExp() As String
            Get
                Return ResourceManager.GetString("M_NExp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_next() As String
            Get
                Return ResourceManager.GetString("M_next", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_nextsteprole() As String
            Get
                Return ResourceManager.GetString("M_nextsteprole", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_nextstepsucctrans() As String
            Get
                Return ResourceManager.GetString("M_nextstepsucctrans", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_nextstepsysop() As String
            Get
                Return ResourceManager.GetString("M_nextstepsysop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NHadNFdL() As String
            Get
                Return ResourceManager.GetString("M_NHadNFdL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NJTFileNJT() As String
            Get
                Return ResourceManager.GetString("M_NJTFileNJT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NJTNJT() As String
            Get
                Return ResourceManager.GetString("M_NJTNJT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NLdTQx() As String
            Get
                Return ResourceManager.GetString("M_NLdTQx", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NLdTQxNOp() As String
            Get
                Return ResourceManager.GetString("M_NLdTQxNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NLSTal() As String
            Get
                Return ResourceManager.GetString("M_NLSTal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NmNNStg() As String
            Get
                Return ResourceManager.GetString("M_NmNNStg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NmNullNStg() As String
            Get
                Return ResourceManager.GetString("M_NmNullNStg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NND() As String
            Get
                Return ResourceManager.GetString("M_NND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NNNNReT() As String
            Get
                Return ResourceManager.GetString("M_NNNNReT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_NNRe() As String
            Get
                Return ResourceManager.GetString("M_NNRe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_no() As String
            Get
                Return ResourceManager.GetString("M_no", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_noagalogin() As String
            Get
                Return ResourceManager.GetString("M_noagalogin", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
