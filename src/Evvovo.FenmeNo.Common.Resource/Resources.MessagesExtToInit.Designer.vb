Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property M_extraerrreson() As String
            Get
                Return ResourceManager.GetString("M_extraerrreson", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ExtraFailPCkTTyp() As String
            Get
                Return ResourceManager.GetString("M_ExtraFailPCkTTyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ExtraRltExp() As String
            Get
                Return ResourceManager.GetString("M_ExtraRltExp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ExtraRltExpF() As String
            Get
                Return ResourceManager.GetString("M_ExtraRltExpF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_fail() As String
            Get
                Return ResourceManager.GetString("M_fail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailCkAttriOr() As String
            Get
                Return ResourceManager.GetString("M_FailCkAttriOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailCkLAttriOr() As String
            Get
                Return ResourceManager.GetString("M_FailCkLAttriOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailCkTOr() As String
            Get
                Return ResourceManager.GetString("M_FailCkTOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailPCheck() As String
            Get
                Return ResourceManager.GetString("M_FailPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_failresistask() As String
            Get
                Return ResourceManager.GetString("M_failresistask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailRnDiffLTyp() As String
            Get
                Return ResourceManager.GetString("M_FailRnDiffLTyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FailTBeingDetected() As String
            Get
                Return ResourceManager.GetString("M_FailTBeingDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_failure() As String
            Get
                Return ResourceManager.GetString("M_failure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdFJ() As String
            Get
                Return ResourceManager.GetString("M_FdFJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdFJT() As String
            Get
                Return ResourceManager.GetString("M_FdFJT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdFT() As String
            Get
                Return ResourceManager.GetString("M_FdFT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdLFail() As String
            Get
                Return ResourceManager.GetString("M_FdLFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdSJ() As String
            Get
                Return ResourceManager.GetString("M_FdSJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdT() As String
            Get
                Return ResourceManager.GetString("M_FdT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdTFailRsn() As String
            Get
                Return ResourceManager.GetString("M_FdTFailRsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FdTIsFail() As String
            Get
                Return ResourceManager.GetString("M_FdTIsFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FeiqOpFail() As String
            Get
                Return ResourceManager.GetString("M_FeiqOpFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FeiqOpFsh() As String
            Get
                Return ResourceManager.GetString("M_FeiqOpFsh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FeiqT() As String
            Get
                Return ResourceManager.GetString("M_FeiqT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FeiqTOr() As String
            Get
                Return ResourceManager.GetString("M_FeiqTOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_fewdata() As String
            Get
                Return ResourceManager.GetString("M_fewdata", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_fewrecords() As String
            Get
                Return ResourceManager.GetString("M_fewrecords", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FExcel() As String
            Get
                Return ResourceManager.GetString("M_FExcel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_file() As String
            Get
                Return ResourceManager.GetString("M_file", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_fileinfortxt() As String
            Get
                Return ResourceManager.GetString("M_fileinfortxt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_filesavesafedisk() As String
            Get
                Return ResourceManager.GetString("M_filesavesafedisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FileStorageErrorReason() As String
            Get
                Return ResourceManager.GetString("M_FileStorageErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FilesTotalObj() As String
            Get
                Return ResourceManager.GetString("M_FilesTotalObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FilesZeroObj() As String
            Get
                Return ResourceManager.GetString("M_FilesZeroObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_filetype() As String
            Get
                Return ResourceManager.GetString("M_filetype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_filetypeler() As String
            Get
                Return ResourceManager.GetString("M_filetypeler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_filetypenotext() As String
            Get
                Return ResourceManager.GetString("M_filetypenotext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FileUploadFailureReason() As String
            Get
                Return ResourceManager.GetString("M_FileUploadFailureReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_filoadcomnotjoinpro() As String
            Get
                Return ResourceManager.GetString("M_filoadcomnotjoinpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FindDetInforOriInforBeDel() As String
            Get
                Return ResourceManager.GetString("M_FindDetInforOriInforBeDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FInteNoFeaClientOp() As String
            Get
                Return ResourceManager.GetString("M_FInteNoFeaClientOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_firchointefile() As String
            Get
                Return ResourceManager.GetString("M_firchointefile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_firstchoseltype() As String
            Get
                Return ResourceManager.GetString("M_firstchoseltype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstDelAllProduct() As String
            Get
                Return ResourceManager.GetString("M_FirstDelAllProduct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstDelAllProductSubclass() As String
            Get
                Return ResourceManager.GetString("M_FirstDelAllProductSubclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstDelAllSubclass() As String
            Get
                Return ResourceManager.GetString("M_FirstDelAllSubclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstDeleteDictionary() As String
            Get
                Return ResourceManager.GetString("M_FirstDeleteDictionary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_firstisletter() As String
            Get
                Return ResourceManager.GetString("M_firstisletter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstPSelectOneLine() As String
            Get
                Return ResourceManager.GetString("M_FirstPSelectOneLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstSeleCheOutPart() As String
            Get
                Return ResourceManager.GetString("M_FirstSeleCheOutPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstSelectSchematicOrBoardImgThenSubmit() As String
            Get
                Return ResourceManager.GetString("M_FirstSelectSchematicOrBoardImgThenSubmit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstSeleExtImgDocType() As String
            Get
                Return ResourceManager.GetString("M_FirstSeleExtImgDocType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FirstSlctThenViewT() As String
            Get
                Return ResourceManager.GetString("M_FirstSlctThenViewT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FJ() As String
            Get
                Return ResourceManager.GetString("M_FJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FlowInstanNoObjAddObjSave() As String
            Get
                Return ResourceManager.GetString("M_FlowInstanNoObjAddObjSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_flowseleruslist() As String
            Get
                Return ResourceManager.GetString("M_flowseleruslist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_flowtextannoinfor() As String
            Get
                Return ResourceManager.GetString("M_flowtextannoinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FolderDelRelateObjErrorReason() As String
            Get
                Return ResourceManager.GetString("M_FolderDelRelateObjErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FolderInvalid() As String
            Get
                Return ResourceManager.GetString("M_FolderInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FolderNotContainsCurrentPartType() As String
            Get
                Return ResourceManager.GetString("M_FolderNotContainsCurrentPartType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FolderRelateObjErrorReason() As String
            Get
                Return ResourceManager.GetString("M_FolderRelateObjErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_follimgdocnodwautho() As String
            Get
                Return ResourceManager.GetString("M_follimgdocnodwautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_follimgdocnodwfail() As String
            Get
                Return ResourceManager.GetString("M_follimgdocnodwfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_follimgdocshorcut() As String
            Get
                Return ResourceManager.GetString("M_follimgdocshorcut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_followobjbectar() As String
            Get
                Return ResourceManager.GetString("M_followobjbectar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjalcheond() As String
            Get
                Return ResourceManager.GetString("M_folobjalcheond", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjchenotcheou() As String
            Get
                Return ResourceManager.GetString("M_folobjchenotcheou", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjcheoerr() As String
            Get
                Return ResourceManager.GetString("M_folobjcheoerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjdelerrnd() As String
            Get
                Return ResourceManager.GetString("M_folobjdelerrnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjisshortcut() As String
            Get
                Return ResourceManager.GetString("M_folobjisshortcut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjissysdocnotche() As String
            Get
                Return ResourceManager.GetString("M_folobjissysdocnotche", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjnotpertocheou() As String
            Get
                Return ResourceManager.GetString("M_folobjnotpertocheou", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_folobjnotpertodelnd() As String
            Get
                Return ResourceManager.GetString("M_folobjnotpertodelnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_for() As String
            Get
                Return ResourceManager.GetString("M_for", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FormCDocNotCheckout() As String
            Get
                Return ResourceManager.GetString("M_FormCDocNotCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FormTNThirdBwPComnBw() As String
            Get
                Return ResourceManager.GetString("M_FormTNThirdBwPComnBw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ForNPartNoUpdProStruInfor() As String
            Get
                Return ResourceManager.GetString("M_ForNPartNoUpdProStruInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_forpart() As String
            Get
                Return ResourceManager.GetString("M_forpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_forpertoshow() As String
            Get
                Return ResourceManager.GetString("M_forpertoshow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_forRole() As String
            Get
                Return ResourceManager.GetString("M_forRole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_forwardMes() As String
            Get
                Return ResourceManager.GetString("M_forwardMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundConfigurationGroup() As String
            Get
                Return ResourceManager.GetString("M_FoundConfigurationGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_FoundConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_FoundConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundConfigurationVarOptionalValue() As String
            Get
                Return ResourceManager.GetString("M_FoundConfigurationVarOptionalValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Founder() As String
            Get
                Return ResourceManager.GetString("M_Founder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundExample() As String
            Get
                Return ResourceManager.GetString("M_FoundExample", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundOrderBOM() As String
            Get
                Return ResourceManager.GetString("M_FoundOrderBOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundProduct() As String
            Get
                Return ResourceManager.GetString("M_FoundProduct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundSubclass() As String
            Get
                Return ResourceManager.GetString("M_FoundSubclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FoundView() As String
            Get
                Return ResourceManager.GetString("M_FoundView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FStatus() As String
            Get
                Return ResourceManager.GetString("M_FStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_fstepleaderisorg() As String
            Get
                Return ResourceManager.GetString("M_fstepleaderisorg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_FunctionalPartId() As String
            Get
                Return ResourceManager.GetString("M_FunctionalPartId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_generalerror() As String
            Get
                Return ResourceManager.GetString("M_generalerror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GeneralPart() As String
            Get
                Return ResourceManager.GetString("M_GeneralPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GenerateStructureTreeErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GenerateStructureTreeErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GenerateStructureTreeSuccess() As String
            Get
                Return ResourceManager.GetString("M_GenerateStructureTreeSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_geSldi() As String
            Get
                Return ResourceManager.GetString("M_geSldi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_geSlSub() As String
            Get
                Return ResourceManager.GetString("M_geSlSub", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetConfigurationVarError() As String
            Get
                Return ResourceManager.GetString("M_GetConfigurationVarError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetExcelIdStringPoint() As String
            Get
                Return ResourceManager.GetString("M_GetExcelIdStringPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetFolderObjErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GetFolderObjErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetMaxPartWaterCodeErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GetMaxPartWaterCodeErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetNewPartCopyCodeErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GetNewPartCopyCodeErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetObjFailedReason() As String
            Get
                Return ResourceManager.GetString("M_GetObjFailedReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetOldPartWaterCodeErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GetOldPartWaterCodeErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetParentOrgErrorReason() As String
            Get
                Return ResourceManager.GetString("M_GetParentOrgErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetTModAllFenmenoId() As String
            Get
                Return ResourceManager.GetString("M_GetTModAllFenmenoId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetValue() As String
            Get
                Return ResourceManager.GetString("M_GetValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GetWordIdStringPoint() As String
            Get
                Return ResourceManager.GetString("M_GetWordIdStringPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Give() As String
            Get
                Return ResourceManager.GetString("M_Give", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_given() As String
            Get
                Return ResourceManager.GetString("M_given", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_givePart() As String
            Get
                Return ResourceManager.GetString("M_givePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_GrantCDocNotCheckout() As String
            Get
                Return ResourceManager.GetString("M_GrantCDocNotCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_grid() As String
            Get
                Return ResourceManager.GetString("M_grid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeCancel() As String
            Get
                Return ResourceManager.GetString("M_HadBeCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeConfiguredCannotDel() As String
            Get
                Return ResourceManager.GetString("M_HadBeConfiguredCannotDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeDetectedChangePConfirm() As String
            Get
                Return ResourceManager.GetString("M_HadBeDetectedChangePConfirm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeDetectedOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_HadBeDetectedOperationInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeQuoteByPartWhetherRevocation() As String
            Get
                Return ResourceManager.GetString("M_HadBeQuoteByPartWhetherRevocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeRestored() As String
            Get
                Return ResourceManager.GetString("M_HadBeRestored", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeReturn() As String
            Get
                Return ResourceManager.GetString("M_HadBeReturn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeReturnPReapproval() As String
            Get
                Return ResourceManager.GetString("M_HadBeReturnPReapproval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadBeScrapCannotDetected() As String
            Get
                Return ResourceManager.GetString("M_HadBeScrapCannotDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadCDfcltNOp() As String
            Get
                Return ResourceManager.GetString("M_HadCDfcltNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hadcheckcndel() As String
            Get
                Return ResourceManager.GetString("M_hadcheckcndel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadConfigurationPCheck() As String
            Get
                Return ResourceManager.GetString("M_HadConfigurationPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadExistAndUsedByManyProductPReinter() As String
            Get
                Return ResourceManager.GetString("M_HadExistAndUsedByManyProductPReinter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadExistIfCover() As String
            Get
                Return ResourceManager.GetString("M_HadExistIfCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadExistOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_HadExistOperationInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadExistPReinter() As String
            Get
                Return ResourceManager.GetString("M_HadExistPReinter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadFeiqNR() As String
            Get
                Return ResourceManager.GetString("M_HadFeiqNR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hadfeiqorstart() As String
            Get
                Return ResourceManager.GetString("M_hadfeiqorstart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadNEffectNBeStg() As String
            Get
                Return ResourceManager.GetString("M_HadNEffectNBeStg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadNEffectNBoard() As String
            Get
                Return ResourceManager.GetString("M_HadNEffectNBoard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadNOp() As String
            Get
                Return ResourceManager.GetString("M_HadNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadNotUsed() As String
            Get
                Return ResourceManager.GetString("M_HadNotUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadReNew() As String
            Get
                Return ResourceManager.GetString("M_HadReNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadStart() As String
            Get
                Return ResourceManager.GetString("M_HadStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadSubmit() As String
            Get
                Return ResourceManager.GetString("M_HadSubmit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadSubmitPDealWith() As String
            Get
                Return ResourceManager.GetString("M_HadSubmitPDealWith", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadSubNotEdit() As String
            Get
                Return ResourceManager.GetString("M_HadSubNotEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadTAddToPersonalFavorites() As String
            Get
                Return ResourceManager.GetString("M_HadTAddToPersonalFavorites", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadTyDiffNRn() As String
            Get
                Return ResourceManager.GetString("M_HadTyDiffNRn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HadUsed() As String
            Get
                Return ResourceManager.GetString("M_HadUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HandleExcelOutputFixLinePoint() As String
            Get
                Return ResourceManager.GetString("M_HandleExcelOutputFixLinePoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HasBulkEditRightToPartPropertyIs() As String
            Get
                Return ResourceManager.GetString("M_HasBulkEditRightToPartPropertyIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HasCircuitEditRightToPartPropertyIs() As String
            Get
                Return ResourceManager.GetString("M_HasCircuitEditRightToPartPropertyIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HasEditRightToPartPropertyIs() As String
            Get
                Return ResourceManager.GetString("M_HasEditRightToPartPropertyIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HasSearchTheLastNode() As String
            Get
                Return ResourceManager.GetString("M_HasSearchTheLastNode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hastunotdel() As String
            Get
                Return ResourceManager.GetString("M_hastunotdel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HaveDataErrorOperationFailure() As String
            Get
                Return ResourceManager.GetString("M_HaveDataErrorOperationFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HaveTMaxFlowNumErrorReason() As String
            Get
                Return ResourceManager.GetString("M_HaveTMaxFlowNumErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HaveUnfinishSubtaskSubmitFailed() As String
            Get
                Return ResourceManager.GetString("M_HaveUnfinishSubtaskSubmitFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HigherLevelNotRunStatusStartFail() As String
            Get
                Return ResourceManager.GetString("M_HigherLevelNotRunStatusStartFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_highleaderorsadelop() As String
            Get
                Return ResourceManager.GetString("M_highleaderorsadelop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hisselerecordnull() As String
            Get
                Return ResourceManager.GetString("M_hisselerecordnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hsubconexist() As String
            Get
                Return ResourceManager.GetString("M_hsubconexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_hsubconnotexist() As String
            Get
                Return ResourceManager.GetString("M_hsubconnotexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_HvC() As String
            Get
                Return ResourceManager.GetString("M_HvC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Id() As String
            Get
                Return ResourceManager.GetString("M_Id", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IdIs() As String
            Get
                Return ResourceManager.GetString("M_IdIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IdIsNotNull() As String
            Get
                Return ResourceManager.GetString("M_IdIsNotNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_If() As String
            Get
                Return ResourceManager.GetString("M_If", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IfCover() As String
            Get
                Return ResourceManager.GetString("M_IfCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IfDelFolder() As String
            Get
                Return ResourceManager.GetString("M_IfDelFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IfmN() As String
            Get
                Return ResourceManager.GetString("M_IfmN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IfmSvIs() As String
            Get
                Return ResourceManager.GetString("M_IfmSvIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Illegal() As String
            Get
                Return ResourceManager.GetString("M_Illegal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IllegalOperationOfStack() As String
            Get
                Return ResourceManager.GetString("M_IllegalOperationOfStack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ILog() As String
            Get
                Return ResourceManager.GetString("M_ILog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdoccheckinerr() As String
            Get
                Return ResourceManager.GetString("M_imgdoccheckinerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocDWFail() As String
            Get
                Return ResourceManager.GetString("M_ImgDocDWFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdocdwfailcheck() As String
            Get
                Return ResourceManager.GetString("M_imgdocdwfailcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocInSysNotExist() As String
            Get
                Return ResourceManager.GetString("M_ImgDocInSysNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocNameNotContainBackslashCharacter() As String
            Get
                Return ResourceManager.GetString("M_ImgDocNameNotContainBackslashCharacter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocNoEditPro() As String
            Get
                Return ResourceManager.GetString("M_ImgDocNoEditPro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocSaveSucc() As String
            Get
                Return ResourceManager.GetString("M_ImgDocSaveSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocSourcefileNotEmpty() As String
            Get
                Return ResourceManager.GetString("M_ImgDocSourcefileNotEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdoctype() As String
            Get
                Return ResourceManager.GetString("M_imgdoctype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgDocTypeIDCantContainReinput() As String
            Get
                Return ResourceManager.GetString("M_ImgDocTypeIDCantContainReinput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdocuploadfail() As String
            Get
                Return ResourceManager.GetString("M_imgdocuploadfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImgdocUploadSucc() As String
            Get
                Return ResourceManager.GetString("M_ImgdocUploadSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdwcomplete() As String
            Get
                Return ResourceManager.GetString("M_imgdwcomplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgdwsitu() As String
            Get
                Return ResourceManager.GetString("M_imgdwsitu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgexiststor() As String
            Get
                Return ResourceManager.GetString("M_imgexiststor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgidis() As String
            Get
                Return ResourceManager.GetString("M_imgidis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgmenuisnull() As String
            Get
                Return ResourceManager.GetString("M_imgmenuisnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_imgmenuprecount() As String
            Get
                Return ResourceManager.GetString("M_imgmenuprecount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpDNSlctF() As String
            Get
                Return ResourceManager.GetString("M_ImpDNSlctF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpDNullSlcE() As String
            Get
                Return ResourceManager.GetString("M_ImpDNullSlcE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpEnd() As String
            Get
                Return ResourceManager.GetString("M_ImpEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpFImpResult() As String
            Get
                Return ResourceManager.GetString("M_ImpFImpResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpFltOR() As String
            Get
                Return ResourceManager.GetString("M_ImpFltOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpFshIs() As String
            Get
                Return ResourceManager.GetString("M_ImpFshIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpingPW() As String
            Get
                Return ResourceManager.GetString("M_ImpingPW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_importTemp() As String
            Get
                Return ResourceManager.GetString("M_importTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ImpStrt() As String
            Get
                Return ResourceManager.GetString("M_ImpStrt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InBomTableFind() As String
            Get
                Return ResourceManager.GetString("M_InBomTableFind", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_incheckin() As String
            Get
                Return ResourceManager.GetString("M_incheckin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_incheckout() As String
            Get
                Return ResourceManager.GetString("M_incheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_inComputer() As String
            Get
                Return ResourceManager.GetString("M_inComputer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_InConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_incooricodeconuse() As String
            Get
                Return ResourceManager.GetString("M_incooricodeconuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_IncreaseWBSDictionaryFailed() As String
            Get
                Return ResourceManager.GetString("M_IncreaseWBSDictionaryFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_indownload() As String
            Get
                Return ResourceManager.GetString("M_indownload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InFolderHaveFileIfDel() As String
            Get
                Return ResourceManager.GetString("M_InFolderHaveFileIfDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_information() As String
            Get
                Return ResourceManager.GetString("M_information", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitColHeaderFail() As String
            Get
                Return ResourceManager.GetString("M_InitColHeaderFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Initialization() As String
            Get
                Return ResourceManager.GetString("M_Initialization", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitializationDocTypeInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationDocTypeInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitializationERPInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationERPInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitializationImgDocTypeInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationImgDocTypeInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitializationPartAndDocStorageRelationInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationPartAndDocStorageRelationInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_InitializationPartInfor() As String
            Get
                Return ResourceManager.GetString("M_InitializationPartInfor", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
