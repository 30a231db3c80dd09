Option Strict On
Option Explicit On


Namespace My.Resources
    
    Partial Friend Module Resources
        
        Friend ReadOnly Property M_OrderManage() As String
            Get
                Return ResourceManager.GetString("M_OrderManage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderNotExistOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_OrderNotExistOperationInvalid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderStructure() As String
            Get
                Return ResourceManager.GetString("M_OrderStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderStructureChangeThenSaveOperation() As String
            Get
                Return ResourceManager.GetString("M_OrderStructureChangeThenSaveOperation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderStructureCompare() As String
            Get
                Return ResourceManager.GetString("M_OrderStructureCompare", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderStructureSaveSuccess() As String
            Get
                Return ResourceManager.GetString("M_OrderStructureSaveSuccess", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderTime() As String
            Get
                Return ResourceManager.GetString("M_OrderTime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrderUnlockFailed() As String
            Get
                Return ResourceManager.GetString("M_OrderUnlockFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_org() As String
            Get
                Return ResourceManager.GetString("M_org", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_orgdouseleerr() As String
            Get
                Return ResourceManager.GetString("M_orgdouseleerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_orgleader() As String
            Get
                Return ResourceManager.GetString("M_orgleader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrgLeaderAndDeputyNoSele() As String
            Get
                Return ResourceManager.GetString("M_OrgLeaderAndDeputyNoSele", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OrgLeaderAndDeputySamePer() As String
            Get
                Return ResourceManager.GetString("M_OrgLeaderAndDeputySamePer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_orgTemDel() As String
            Get
                Return ResourceManager.GetString("M_orgTemDel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OriginalNumber() As String
            Get
                Return ResourceManager.GetString("M_OriginalNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OriginalStructure() As String
            Get
                Return ResourceManager.GetString("M_OriginalStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OtherFile() As String
            Get
                Return ResourceManager.GetString("M_OtherFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OtherPersonCheckoutReselect() As String
            Get
                Return ResourceManager.GetString("M_OtherPersonCheckoutReselect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_othusersignwait() As String
            Get
                Return ResourceManager.GetString("M_othusersignwait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutpForm() As String
            Get
                Return ResourceManager.GetString("M_OutpForm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutpFormFnsh() As String
            Get
                Return ResourceManager.GetString("M_OutpFormFnsh", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutpTsignatureOr() As String
            Get
                Return ResourceManager.GetString("M_OutpTsignatureOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutputDifferences() As String
            Get
                Return ResourceManager.GetString("M_OutputDifferences", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutputFailure() As String
            Get
                Return ResourceManager.GetString("M_OutputFailure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutputStructure() As String
            Get
                Return ResourceManager.GetString("M_OutputStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OutputTList() As String
            Get
                Return ResourceManager.GetString("M_OutputTList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_overtimeonehreset() As String
            Get
                Return ResourceManager.GetString("M_overtimeonehreset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_overtmesonehreset() As String
            Get
                Return ResourceManager.GetString("M_overtmesonehreset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_OWResult() As String
            Get
                Return ResourceManager.GetString("M_OWResult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PackageCDocNotCheckout() As String
            Get
                Return ResourceManager.GetString("M_PackageCDocNotCheckout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_packageorder() As String
            Get
                Return ResourceManager.GetString("M_packageorder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Page() As String
            Get
                Return ResourceManager.GetString("M_Page", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pageview() As String
            Get
                Return ResourceManager.GetString("M_pageview", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PAPartIdCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_PAPartIdCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PAPartNameCantEmpty() As String
            Get
                Return ResourceManager.GetString("M_PAPartNameCantEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PAQanMustBeNumber() As String
            Get
                Return ResourceManager.GetString("M_PAQanMustBeNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ParPartVerShouBeNumber() As String
            Get
                Return ResourceManager.GetString("M_ParPartVerShouBeNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partandimgrelcfail() As String
            Get
                Return ResourceManager.GetString("M_partandimgrelcfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partclaaddsucc() As String
            Get
                Return ResourceManager.GetString("M_partclaaddsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partclalogoaluse() As String
            Get
                Return ResourceManager.GetString("M_partclalogoaluse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partclalogoexist() As String
            Get
                Return ResourceManager.GetString("M_partclalogoexist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partclanamealuse() As String
            Get
                Return ResourceManager.GetString("M_partclanamealuse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partclaupdsucc() As String
            Get
                Return ResourceManager.GetString("M_partclaupdsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partdetail() As String
            Get
                Return ResourceManager.GetString("M_partdetail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partExtract() As String
            Get
                Return ResourceManager.GetString("M_partExtract", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartHadBeDetected() As String
            Get
                Return ResourceManager.GetString("M_PartHadBeDetected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartHadExistInputOtherId() As String
            Get
                Return ResourceManager.GetString("M_PartHadExistInputOtherId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartHasVersion() As String
            Get
                Return ResourceManager.GetString("M_PartHasVersion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partidornameisnotnull() As String
            Get
                Return ResourceManager.GetString("M_partidornameisnotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartIdProCantObtSpecSym() As String
            Get
                Return ResourceManager.GetString("M_PartIdProCantObtSpecSym", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartIdProNotRemove() As String
            Get
                Return ResourceManager.GetString("M_PartIdProNotRemove", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartIdProObtSQ() As String
            Get
                Return ResourceManager.GetString("M_PartIdProObtSQ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartInforSaveFail() As String
            Get
                Return ResourceManager.GetString("M_PartInforSaveFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartNameOverLenInputSave() As String
            Get
                Return ResourceManager.GetString("M_PartNameOverLenInputSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartNameOverLenReInput() As String
            Get
                Return ResourceManager.GetString("M_PartNameOverLenReInput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartNameProObtSQ() As String
            Get
                Return ResourceManager.GetString("M_PartNameProObtSQ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partno() As String
            Get
                Return ResourceManager.GetString("M_partno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartNodeSet() As String
            Get
                Return ResourceManager.GetString("M_PartNodeSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partNotCheckoutNotEdit() As String
            Get
                Return ResourceManager.GetString("M_partNotCheckoutNotEdit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartNumber() As String
            Get
                Return ResourceManager.GetString("M_PartNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartOrDocExistNullWheSubmit() As String
            Get
                Return ResourceManager.GetString("M_PartOrDocExistNullWheSubmit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partortuproisnull() As String
            Get
                Return ResourceManager.GetString("M_partortuproisnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partPro() As String
            Get
                Return ResourceManager.GetString("M_partPro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partProBEditper() As String
            Get
                Return ResourceManager.GetString("M_partProBEditper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partProEditper() As String
            Get
                Return ResourceManager.GetString("M_partProEditper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partPronotnull() As String
            Get
                Return ResourceManager.GetString("M_partPronotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partProPEditper() As String
            Get
                Return ResourceManager.GetString("M_partProPEditper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partProperty() As String
            Get
                Return ResourceManager.GetString("M_partProperty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartPropertyHadExistTheIdAndNameCannotRepeat() As String
            Get
                Return ResourceManager.GetString("M_PartPropertyHadExistTheIdAndNameCannotRepeat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartPropInforSaveSucc() As String
            Get
                Return ResourceManager.GetString("M_PartPropInforSaveSucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartRelationPropertyHadExistTheIdAndNameCannotRepeat() As String
            Get
                Return ResourceManager.GetString("M_PartRelationPropertyHadExistTheIdAndNameCannotRepeat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_partSeculevel() As String
            Get
                Return ResourceManager.GetString("M_partSeculevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartsHadBeAbandonedPCheck() As String
            Get
                Return ResourceManager.GetString("M_PartsHadBeAbandonedPCheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartStructureGenerated() As String
            Get
                Return ResourceManager.GetString("M_PartStructureGenerated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_parttustorfail() As String
            Get
                Return ResourceManager.GetString("M_parttustorfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_parttustorsucc() As String
            Get
                Return ResourceManager.GetString("M_parttustorsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartType() As String
            Get
                Return ResourceManager.GetString("M_PartType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PartUseSitu() As String
            Get
                Return ResourceManager.GetString("M_PartUseSitu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_passworderroe() As String
            Get
                Return ResourceManager.GetString("M_passworderroe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_payattention() As String
            Get
                Return ResourceManager.GetString("M_payattention", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PCheck() As String
            Get
                Return ResourceManager.GetString("M_PCheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PCheckExportD() As String
            Get
                Return ResourceManager.GetString("M_PCheckExportD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PChePartProValueIncurr() As String
            Get
                Return ResourceManager.GetString("M_PChePartProValueIncurr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PChePartStruIncurr() As String
            Get
                Return ResourceManager.GetString("M_PChePartStruIncurr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PCkTTypeOr() As String
            Get
                Return ResourceManager.GetString("M_PCkTTypeOr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PdcSRslt() As String
            Get
                Return ResourceManager.GetString("M_PdcSRslt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pdmconndbfail() As String
            Get
                Return ResourceManager.GetString("M_pdmconndbfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pdmsysrole() As String
            Get
                Return ResourceManager.GetString("M_pdmsysrole", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PEditThenSubm() As String
            Get
                Return ResourceManager.GetString("M_PEditThenSubm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PEditTidThenSubm() As String
            Get
                Return ResourceManager.GetString("M_PEditTidThenSubm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_percanfail() As String
            Get
                Return ResourceManager.GetString("M_percanfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PerForNPartToUpdProStruInfor() As String
            Get
                Return ResourceManager.GetString("M_PerForNPartToUpdProStruInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_permiserror() As String
            Get
                Return ResourceManager.GetString("M_permiserror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_permisList() As String
            Get
                Return ResourceManager.GetString("M_permisList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_permission() As String
            Get
                Return ResourceManager.GetString("M_permission", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_person() As String
            Get
                Return ResourceManager.GetString("M_person", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PersonFolderHadExistT() As String
            Get
                Return ResourceManager.GetString("M_PersonFolderHadExistT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PersonWorkspaceFolderHadSameNameFile() As String
            Get
                Return ResourceManager.GetString("M_PersonWorkspaceFolderHadSameNameFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PerToUpdProStruInfor() As String
            Get
                Return ResourceManager.GetString("M_PerToUpdProStruInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PFirstDisCurrLockPart() As String
            Get
                Return ResourceManager.GetString("M_PFirstDisCurrLockPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PFirstSaveCurrEditPro() As String
            Get
                Return ResourceManager.GetString("M_PFirstSaveCurrEditPro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PFirstSaveEditResuUnlock() As String
            Get
                Return ResourceManager.GetString("M_PFirstSaveEditResuUnlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PFirstSeleImgDocFile() As String
            Get
                Return ResourceManager.GetString("M_PFirstSeleImgDocFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PFirstSeletheLine() As String
            Get
                Return ResourceManager.GetString("M_PFirstSeletheLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_picturetxt() As String
            Get
                Return ResourceManager.GetString("M_picturetxt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PIDAndSIDCantBeEmpty() As String
            Get
                Return ResourceManager.GetString("M_PIDAndSIDCantBeEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_piece() As String
            Get
                Return ResourceManager.GetString("M_piece", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PInputNewPartId() As String
            Get
                Return ResourceManager.GetString("M_PInputNewPartId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PInputNewQan() As String
            Get
                Return ResourceManager.GetString("M_PInputNewQan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PInputPart() As String
            Get
                Return ResourceManager.GetString("M_PInputPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PlanEndTimeNotLaterHigherLevelStartFail() As String
            Get
                Return ResourceManager.GetString("M_PlanEndTimeNotLaterHigherLevelStartFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planetcheck() As String
            Get
                Return ResourceManager.GetString("M_planetcheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planetearliestleaderpet() As String
            Get
                Return ResourceManager.GetString("M_planetearliestleaderpet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planetlatestst() As String
            Get
                Return ResourceManager.GetString("M_planetlatestst", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PlanStartTimeNotEarlierHigherLevelStartFail() As String
            Get
                Return ResourceManager.GetString("M_PlanStartTimeNotEarlierHigherLevelStartFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planstcheck() As String
            Get
                Return ResourceManager.GetString("M_planstcheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planstearcurrtime() As String
            Get
                Return ResourceManager.GetString("M_planstearcurrtime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planstearliestsubtask() As String
            Get
                Return ResourceManager.GetString("M_planstearliestsubtask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_planstlatestsubtask() As String
            Get
                Return ResourceManager.GetString("M_planstlatestsubtask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pleaseinput() As String
            Get
                Return ResourceManager.GetString("M_pleaseinput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pleasesele() As String
            Get
                Return ResourceManager.GetString("M_pleasesele", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pleaseseleone() As String
            Get
                Return ResourceManager.GetString("M_pleaseseleone", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PNmTOrL() As String
            Get
                Return ResourceManager.GetString("M_PNmTOrL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_poOverrange() As String
            Get
                Return ResourceManager.GetString("M_poOverrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PRe() As String
            Get
                Return ResourceManager.GetString("M_PRe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_priomatchsortmusint() As String
            Get
                Return ResourceManager.GetString("M_priomatchsortmusint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProBCsavesucc() As String
            Get
                Return ResourceManager.GetString("M_ProBCsavesucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_procanonlynum() As String
            Get
                Return ResourceManager.GetString("M_procanonlynum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_procedureerror() As String
            Get
                Return ResourceManager.GetString("M_procedureerror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_proconquoopter() As String
            Get
                Return ResourceManager.GetString("M_proconquoopter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruCheckResuCom() As String
            Get
                Return ResourceManager.GetString("M_ProdStruCheckResuCom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruCheckResult() As String
            Get
                Return ResourceManager.GetString("M_ProdStruCheckResult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruIncluFP() As String
            Get
                Return ResourceManager.GetString("M_ProdStruIncluFP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruIncluID() As String
            Get
                Return ResourceManager.GetString("M_ProdStruIncluID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruIncluOP() As String
            Get
                Return ResourceManager.GetString("M_ProdStruIncluOP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProdStruIncluSP() As String
            Get
                Return ResourceManager.GetString("M_ProdStruIncluSP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_product() As String
            Get
                Return ResourceManager.GetString("M_product", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductClassHadExistChangeNameThenSave() As String
            Get
                Return ResourceManager.GetString("M_ProductClassHadExistChangeNameThenSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductClsss() As String
            Get
                Return ResourceManager.GetString("M_ProductClsss", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductFolderUnsetCorrelativePart() As String
            Get
                Return ResourceManager.GetString("M_ProductFolderUnsetCorrelativePart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductId() As String
            Get
                Return ResourceManager.GetString("M_ProductId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductIdCannotNullPSelectThenSave() As String
            Get
                Return ResourceManager.GetString("M_ProductIdCannotNullPSelectThenSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductMainTypeHadExistTheIdAndNameCannotSame() As String
            Get
                Return ResourceManager.GetString("M_ProductMainTypeHadExistTheIdAndNameCannotSame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductMainTypeNameHadExistInputOtherNameThenSaved() As String
            Get
                Return ResourceManager.GetString("M_ProductMainTypeNameHadExistInputOtherNameThenSaved", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductStructureCompare() As String
            Get
                Return ResourceManager.GetString("M_ProductStructureCompare", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductSubclass() As String
            Get
                Return ResourceManager.GetString("M_ProductSubclass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProductSubclassModifyErrorReason() As String
            Get
                Return ResourceManager.GetString("M_ProductSubclassModifyErrorReason", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProduReportNoSeleCSta() As String
            Get
                Return ResourceManager.GetString("M_ProduReportNoSeleCSta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProduStruNotExistWheCrea() As String
            Get
                Return ResourceManager.GetString("M_ProduStruNotExistWheCrea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProduStruViewID() As String
            Get
                Return ResourceManager.GetString("M_ProduStruViewID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_progroupderror() As String
            Get
                Return ResourceManager.GetString("M_progroupderror", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_progroupdsucc() As String
            Get
                Return ResourceManager.GetString("M_progroupdsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProjectExistUserTaskNotDel() As String
            Get
                Return ResourceManager.GetString("M_ProjectExistUserTaskNotDel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProjectNotSelectWBSSoNotAutoAssignTaskByWBS() As String
            Get
                Return ResourceManager.GetString("M_ProjectNotSelectWBSSoNotAutoAssignTaskByWBS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProjectOrg() As String
            Get
                Return ResourceManager.GetString("M_ProjectOrg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_projleaderorsadelop() As String
            Get
                Return ResourceManager.GetString("M_projleaderorsadelop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_prolofirst() As String
            Get
                Return ResourceManager.GetString("M_prolofirst", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_prolonospace() As String
            Get
                Return ResourceManager.GetString("M_prolonospace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PromptForPartTypeIsInexistence() As String
            Get
                Return ResourceManager.GetString("M_PromptForPartTypeIsInexistence", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProNotVStruPSPart() As String
            Get
                Return ResourceManager.GetString("M_ProNotVStruPSPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProOverLenReInputSave() As String
            Get
                Return ResourceManager.GetString("M_ProOverLenReInputSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_propageupdfail() As String
            Get
                Return ResourceManager.GetString("M_propageupdfail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_propageupdsucc() As String
            Get
                Return ResourceManager.GetString("M_propageupdsucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_propertyerr() As String
            Get
                Return ResourceManager.GetString("M_propertyerr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PropertyHadExistTheIdAndNameCannotRepeat() As String
            Get
                Return ResourceManager.GetString("M_PropertyHadExistTheIdAndNameCannotRepeat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PropertyID() As String
            Get
                Return ResourceManager.GetString("M_PropertyID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PropertyNameHadExistInputNewNameThenSave() As String
            Get
                Return ResourceManager.GetString("M_PropertyNameHadExistInputNewNameThenSave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PropIsUsedInCatch() As String
            Get
                Return ResourceManager.GetString("M_PropIsUsedInCatch", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PropIsUsedInModel() As String
            Get
                Return ResourceManager.GetString("M_PropIsUsedInModel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProSCsavesucc() As String
            Get
                Return ResourceManager.GetString("M_ProSCsavesucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_prostruallrelimgdoc() As String
            Get
                Return ResourceManager.GetString("M_prostruallrelimgdoc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProStruCheckWheExist() As String
            Get
                Return ResourceManager.GetString("M_ProStruCheckWheExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProStruDeeperOver() As String
            Get
                Return ResourceManager.GetString("M_ProStruDeeperOver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProStruNotExistWheBV() As String
            Get
                Return ResourceManager.GetString("M_ProStruNotExistWheBV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProStruOverSet() As String
            Get
                Return ResourceManager.GetString("M_ProStruOverSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProStruPartCheckout() As String
            Get
                Return ResourceManager.GetString("M_ProStruPartCheckout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_ProSucc() As String
            Get
                Return ResourceManager.GetString("M_ProSucc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSaDefineExtraR() As String
            Get
                Return ResourceManager.GetString("M_PSaDefineExtraR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleChildNodeConfig() As String
            Get
                Return ResourceManager.GetString("M_PSeleChildNodeConfig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSelectConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_PSelectConfigurationVar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSelectOutputPath() As String
            Get
                Return ResourceManager.GetString("M_PSelectOutputPath", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleDataDir() As String
            Get
                Return ResourceManager.GetString("M_PSeleDataDir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleFunctionalPart() As String
            Get
                Return ResourceManager.GetString("M_PSeleFunctionalPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleLeftMovePro() As String
            Get
                Return ResourceManager.GetString("M_PSeleLeftMovePro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleOptionPart() As String
            Get
                Return ResourceManager.GetString("M_PSeleOptionPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSeleRightMovePro() As String
            Get
                Return ResourceManager.GetString("M_PSeleRightMovePro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSetFTypThenSubm() As String
            Get
                Return ResourceManager.GetString("M_PSetFTypThenSubm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlcLReLdS() As String
            Get
                Return ResourceManager.GetString("M_PSlcLReLdS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctD() As String
            Get
                Return ResourceManager.GetString("M_PSlctD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctDThenOp() As String
            Get
                Return ResourceManager.GetString("M_PSlctDThenOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctImpLsy() As String
            Get
                Return ResourceManager.GetString("M_PSlctImpLsy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctImpTsy() As String
            Get
                Return ResourceManager.GetString("M_PSlctImpTsy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctLdTType() As String
            Get
                Return ResourceManager.GetString("M_PSlctLdTType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlcTReLdS() As String
            Get
                Return ResourceManager.GetString("M_PSlcTReLdS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctSetS() As String
            Get
                Return ResourceManager.GetString("M_PSlctSetS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctSOp() As String
            Get
                Return ResourceManager.GetString("M_PSlctSOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctStgMode() As String
            Get
                Return ResourceManager.GetString("M_PSlctStgMode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctTThenModify() As String
            Get
                Return ResourceManager.GetString("M_PSlctTThenModify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctTType() As String
            Get
                Return ResourceManager.GetString("M_PSlctTType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_PSlctTwoNdCmprVs() As String
            Get
                Return ResourceManager.GetString("M_PSlctTwoNdCmprVs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pspecifyrep() As String
            Get
                Return ResourceManager.GetString("M_pspecifyrep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pspecrepid() As String
            Get
                Return ResourceManager.GetString("M_pspecrepid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_psspecnumoflay() As String
            Get
                Return ResourceManager.GetString("M_psspecnumoflay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_pwthree() As String
            Get
                Return ResourceManager.GetString("M_pwthree", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QanColFillinCorr() As String
            Get
                Return ResourceManager.GetString("M_QanColFillinCorr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QanIsNotNull() As String
            Get
                Return ResourceManager.GetString("M_QanIsNotNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QanIsZeroCheckQan() As String
            Get
                Return ResourceManager.GetString("M_QanIsZeroCheckQan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QueryExcelFeatureCharacterPoint() As String
            Get
                Return ResourceManager.GetString("M_QueryExcelFeatureCharacterPoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QueryWordFeatureCharacterPoint() As String
            Get
                Return ResourceManager.GetString("M_QueryWordFeatureCharacterPoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_QuitOrderManage() As String
            Get
                Return ResourceManager.GetString("M_QuitOrderManage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_Quresultnull() As String
            Get
                Return ResourceManager.GetString("M_Quresultnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_rclaLogonotnull() As String
            Get
                Return ResourceManager.GetString("M_rclaLogonotnull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property M_RDataRecords() As String
            Get
                Return ResourceManager.GetString("M_RDataRecords", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
