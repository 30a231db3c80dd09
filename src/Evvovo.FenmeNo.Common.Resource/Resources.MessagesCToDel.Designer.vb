Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property M_Circuit() As String
            Get
                Return ResourceManager.GetString("M_Circuit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CircularReference() As String
            Get
                Return ResourceManager.GetString("M_CircularReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CkNow() As String
            Get
                Return ResourceManager.GetString("M_CkNow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_clalogonotnull() As String
            Get
                Return ResourceManager.GetString("M_clalogonotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_clarelvsaveerr() As String
            Get
                Return ResourceManager.GetString("M_clarelvsaveerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_clarelvsavesucc() As String
            Get
                Return ResourceManager.GetString("M_clarelvsavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_class() As String
            Get
                Return ResourceManager.GetString("M_class", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_classProRel() As String
            Get
                Return ResourceManager.GetString("M_classProRel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ClientLoginUpg() As String
            Get
                Return ResourceManager.GetString("M_ClientLoginUpg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_cliLogin() As String
            Get
                Return ResourceManager.GetString("M_cliLogin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_cloNotifyIcon() As String
            Get
                Return ResourceManager.GetString("M_cloNotifyIcon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CnHaveTRecord() As String
            Get
                Return ResourceManager.GetString("M_CnHaveTRecord", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CntLdTNOp() As String
            Get
                Return ResourceManager.GetString("M_CntLdTNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_codeContrl() As String
            Get
                Return ResourceManager.GetString("M_codeContrl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CodeValueFullPFillInManual() As String
            Get
                Return ResourceManager.GetString("M_CodeValueFullPFillInManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CollectionTCmp() As String
            Get
                Return ResourceManager.GetString("M_CollectionTCmp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_comIPsetIPun() As String
            Get
                Return ResourceManager.GetString("M_comIPsetIPun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_comparedifferr() As String
            Get
                Return ResourceManager.GetString("M_comparedifferr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CompareOrder() As String
            Get
                Return ResourceManager.GetString("M_CompareOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CompareResult() As String
            Get
                Return ResourceManager.GetString("M_CompareResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ComplexConditionNeedManyConfigurationVarCombinOrNested() As String
            Get
                Return ResourceManager.GetString("M_ComplexConditionNeedManyConfigurationVarCombinOrNested", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Compression() As String
            Get
                Return ResourceManager.GetString("M_Compression", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CompressionFailure() As String
            Get
                Return ResourceManager.GetString("M_CompressionFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConDelperseal() As String
            Get
                Return ResourceManager.GetString("M_ConDelperseal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_condesisnotnull() As String
            Get
                Return ResourceManager.GetString("M_condesisnotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confcheoutseledata() As String
            Get
                Return ResourceManager.GetString("M_confcheoutseledata", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confclear() As String
            Get
                Return ResourceManager.GetString("M_confclear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelccsotct() As String
            Get
                Return ResourceManager.GetString("M_confdelccsotct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelchodelvobj() As String
            Get
                Return ResourceManager.GetString("M_confdelchodelvobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confDelcouter() As String
            Get
                Return ResourceManager.GetString("M_confDelcouter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelcscond() As String
            Get
                Return ResourceManager.GetString("M_confdelcscond", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelcurrrel() As String
            Get
                Return ResourceManager.GetString("M_confdelcurrrel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelcurrseltask() As String
            Get
                Return ResourceManager.GetString("M_confdelcurrseltask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelcurrtask() As String
            Get
                Return ResourceManager.GetString("M_confdelcurrtask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDelele() As String
            Get
                Return ResourceManager.GetString("M_ConfDelele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelpartcla() As String
            Get
                Return ResourceManager.GetString("M_confdelpartcla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelpoltemp() As String
            Get
                Return ResourceManager.GetString("M_confdelpoltemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelpro() As String
            Get
                Return ResourceManager.GetString("M_confdelpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelproj() As String
            Get
                Return ResourceManager.GetString("M_confdelproj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelreport() As String
            Get
                Return ResourceManager.GetString("M_confdelreport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelreptem() As String
            Get
                Return ResourceManager.GetString("M_confdelreptem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDelSelectObj() As String
            Get
                Return ResourceManager.GetString("M_ConfDelSelectObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDelSeleImgDocAndPartRel() As String
            Get
                Return ResourceManager.GetString("M_ConfDelSeleImgDocAndPartRel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelseleobj() As String
            Get
                Return ResourceManager.GetString("M_confdelseleobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDelSeleSPRel() As String
            Get
                Return ResourceManager.GetString("M_ConfDelSeleSPRel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdeltemp() As String
            Get
                Return ResourceManager.GetString("M_confdeltemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDelThe() As String
            Get
                Return ResourceManager.GetString("M_ConfDelThe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdelthisstep() As String
            Get
                Return ResourceManager.GetString("M_confdelthisstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdeltrel() As String
            Get
                Return ResourceManager.GetString("M_confdeltrel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confdeltucla() As String
            Get
                Return ResourceManager.GetString("M_confdeltucla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfDisPart() As String
            Get
                Return ResourceManager.GetString("M_ConfDisPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_config() As String
            Get
                Return ResourceManager.GetString("M_config", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigDuringNoDefRule() As String
            Get
                Return ResourceManager.GetString("M_ConfigDuringNoDefRule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigeRelatedData() As String
            Get
                Return ResourceManager.GetString("M_ConfigeRelatedData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationConditionEdit() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationConditionEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationConditionTable() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationConditionTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationDataType() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationDataType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationGetValue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationGetValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationOperation() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationParentPart() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationParentPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationResultExport() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationResultExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationSonPart() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationSonPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationStateId() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationStateId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationSubCondition() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationSubCondition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationSuccess() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarAndGetValue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarAndGetValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarAndValue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarAndValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarDefine() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarDefine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarGetNumber() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarGetNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarGetValue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarGetValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarGetValueId() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarGetValueId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarGroupName() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarGroupName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarGroupNotContainConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarGroupNotContainConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarId() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarLogo() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarLogo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarName() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarNameNullIfContinue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarNameNullIfContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarOptional() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarOptional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarType() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfigurationVarValue() As String
            Get
                Return ResourceManager.GetString("M_ConfigurationVarValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfirmExit() As String
            Get
                Return ResourceManager.GetString("M_ConfirmExit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfirmLogoutCurrentUserToOtherUserLogin() As String
            Get
                Return ResourceManager.GetString("M_ConfirmLogoutCurrentUserToOtherUserLogin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confirmRdel() As String
            Get
                Return ResourceManager.GetString("M_confirmRdel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confnotuDel() As String
            Get
                Return ResourceManager.GetString("M_confnotuDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confrunopinobj() As String
            Get
                Return ResourceManager.GetString("M_confrunopinobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ConfStaWheSeleCFCreate() As String
            Get
                Return ResourceManager.GetString("M_ConfStaWheSeleCFCreate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_conftransprojsta() As String
            Get
                Return ResourceManager.GetString("M_conftransprojsta", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_conftranstasksta() As String
            Get
                Return ResourceManager.GetString("M_conftranstasksta", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confupdtaskcom() As String
            Get
                Return ResourceManager.GetString("M_confupdtaskcom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confwftemforobj() As String
            Get
                Return ResourceManager.GetString("M_confwftemforobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_confwftemleader() As String
            Get
                Return ResourceManager.GetString("M_confwftemleader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_connectApp() As String
            Get
                Return ResourceManager.GetString("M_connectApp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_connectDb() As String
            Get
                Return ResourceManager.GetString("M_connectDb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_connerpdbfailcheck() As String
            Get
                Return ResourceManager.GetString("M_connerpdbfailcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Content() As String
            Get
                Return ResourceManager.GetString("M_Content", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ContinuousInput() As String
            Get
                Return ResourceManager.GetString("M_ContinuousInput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ContNewPartOrEditCurrPart() As String
            Get
                Return ResourceManager.GetString("M_ContNewPartOrEditCurrPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_conutdata() As String
            Get
                Return ResourceManager.GetString("M_conutdata", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copies() As String
            Get
                Return ResourceManager.GetString("M_copies", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyBe() As String
            Get
                Return ResourceManager.GetString("M_CopyBe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyBePart() As String
            Get
                Return ResourceManager.GetString("M_CopyBePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_CopyConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyFailNoCreaAutho() As String
            Get
                Return ResourceManager.GetString("M_CopyFailNoCreaAutho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyOrder() As String
            Get
                Return ResourceManager.GetString("M_CopyOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyOrderBOM() As String
            Get
                Return ResourceManager.GetString("M_CopyOrderBOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyPartErrorReason() As String
            Get
                Return ResourceManager.GetString("M_CopyPartErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyPFErrorRsn() As String
            Get
                Return ResourceManager.GetString("M_CopyPFErrorRsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copyproject() As String
            Get
                Return ResourceManager.GetString("M_copyproject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copyprojfail() As String
            Get
                Return ResourceManager.GetString("M_copyprojfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copyprojsucc() As String
            Get
                Return ResourceManager.GetString("M_copyprojsucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copyreporttype() As String
            Get
                Return ResourceManager.GetString("M_copyreporttype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyScs() As String
            Get
                Return ResourceManager.GetString("M_CopyScs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyStructureFailture() As String
            Get
                Return ResourceManager.GetString("M_CopyStructureFailture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyT() As String
            Get
                Return ResourceManager.GetString("M_CopyT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copytask() As String
            Get
                Return ResourceManager.GetString("M_copytask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copytaskfail() As String
            Get
                Return ResourceManager.GetString("M_copytaskfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_copytasksucc() As String
            Get
                Return ResourceManager.GetString("M_copytasksucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CopyTPF() As String
            Get
                Return ResourceManager.GetString("M_CopyTPF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CorrelativePartIsNotCurrentFolder() As String
            Get
                Return ResourceManager.GetString("M_CorrelativePartIsNotCurrentFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_corrimgdocid() As String
            Get
                Return ResourceManager.GetString("M_corrimgdocid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CounterIdOrPrefixExistPleaseReEnter() As String
            Get
                Return ResourceManager.GetString("M_CounterIdOrPrefixExistPleaseReEnter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_countType() As String
            Get
                Return ResourceManager.GetString("M_countType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CreaAutoRel() As String
            Get
                Return ResourceManager.GetString("M_CreaAutoRel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CreaErrChePartProIncorr() As String
            Get
                Return ResourceManager.GetString("M_CreaErrChePartProIncorr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CreaFailInDataDir() As String
            Get
                Return ResourceManager.GetString("M_CreaFailInDataDir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_creaPersonDel() As String
            Get
                Return ResourceManager.GetString("M_creaPersonDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_createappvalpro() As String
            Get
                Return ResourceManager.GetString("M_createappvalpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CreateViewFrom() As String
            Get
                Return ResourceManager.GetString("M_CreateViewFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CreDetSubPart() As String
            Get
                Return ResourceManager.GetString("M_CreDetSubPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_creimgdocrelfail() As String
            Get
                Return ResourceManager.GetString("M_creimgdocrelfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_creobjautho() As String
            Get
                Return ResourceManager.GetString("M_creobjautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_crewfinsallupdmr() As String
            Get
                Return ResourceManager.GetString("M_crewfinsallupdmr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_crewfinsallupdot() As String
            Get
                Return ResourceManager.GetString("M_crewfinsallupdot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_crewfinsnotallupdmr() As String
            Get
                Return ResourceManager.GetString("M_crewfinsnotallupdmr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_crewfinsnotallupdot() As String
            Get
                Return ResourceManager.GetString("M_crewfinsnotallupdot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_crewfinsspeleader() As String
            Get
                Return ResourceManager.GetString("M_crewfinsspeleader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ctfeiqorstartsystnop() As String
            Get
                Return ResourceManager.GetString("M_ctfeiqorstartsystnop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CTListIsNull() As String
            Get
                Return ResourceManager.GetString("M_CTListIsNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CtrlAndCCanCopyMessageContent() As String
            Get
                Return ResourceManager.GetString("M_CtrlAndCCanCopyMessageContent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_curdataserver() As String
            Get
                Return ResourceManager.GetString("M_curdataserver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_curPdmCou() As String
            Get
                Return ResourceManager.GetString("M_curPdmCou", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_current() As String
            Get
                Return ResourceManager.GetString("M_current", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentCADSoftRelaImgDocType() As String
            Get
                Return ResourceManager.GetString("M_CurrentCADSoftRelaImgDocType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentFL() As String
            Get
                Return ResourceManager.GetString("M_CurrentFL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currentis() As String
            Get
                Return ResourceManager.GetString("M_currentis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentlyDonotHaveYourManagementOfProject() As String
            Get
                Return ResourceManager.GetString("M_CurrentlyDonotHaveYourManagementOfProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentlyDonotHaveYourProjectTask() As String
            Get
                Return ResourceManager.GetString("M_CurrentlyDonotHaveYourProjectTask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentNumber() As String
            Get
                Return ResourceManager.GetString("M_CurrentNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentOrder() As String
            Get
                Return ResourceManager.GetString("M_CurrentOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentStartTimeNotSameWithPlanIfAutoChangePlanTime() As String
            Get
                Return ResourceManager.GetString("M_CurrentStartTimeNotSameWithPlanIfAutoChangePlanTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentWorkFlowApprovalLicenseFor() As String
            Get
                Return ResourceManager.GetString("M_CurrentWorkFlowApprovalLicenseFor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrentWorkflowInTieAndBranchNotFinishSoPWait() As String
            Get
                Return ResourceManager.GetString("M_CurrentWorkflowInTieAndBranchNotFinishSoPWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrFlowInstanSetTemNoObtainObj() As String
            Get
                Return ResourceManager.GetString("M_CurrFlowInstanSetTemNoObtainObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currfstrusaveftem() As String
            Get
                Return ResourceManager.GetString("M_currfstrusaveftem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currobjnoafenotdw() As String
            Get
                Return ResourceManager.GetString("M_currobjnoafenotdw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currobjnoannofile() As String
            Get
                Return ResourceManager.GetString("M_currobjnoannofile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currpartbind() As String
            Get
                Return ResourceManager.GetString("M_currpartbind", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currpartdefaucla() As String
            Get
                Return ResourceManager.GetString("M_currpartdefaucla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currpartexistdh() As String
            Get
                Return ResourceManager.GetString("M_currpartexistdh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currpartexistnf() As String
            Get
                Return ResourceManager.GetString("M_currpartexistnf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrPartTheSameOPInval() As String
            Get
                Return ResourceManager.GetString("M_CurrPartTheSameOPInval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrProStruExistPartC() As String
            Get
                Return ResourceManager.GetString("M_CurrProStruExistPartC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currptmisdeli() As String
            Get
                Return ResourceManager.GetString("M_currptmisdeli", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currseleobjtype() As String
            Get
                Return ResourceManager.GetString("M_currseleobjtype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrSeleTimeLimitNoEffectPart() As String
            Get
                Return ResourceManager.GetString("M_CurrSeleTimeLimitNoEffectPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currstepaffnotretu() As String
            Get
                Return ResourceManager.GetString("M_currstepaffnotretu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currstruisnull() As String
            Get
                Return ResourceManager.GetString("M_currstruisnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrStruNoNodeSeaInval() As String
            Get
                Return ResourceManager.GetString("M_CurrStruNoNodeSeaInval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currTunodw() As String
            Get
                Return ResourceManager.GetString("M_currTunodw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_curruser() As String
            Get
                Return ResourceManager.GetString("M_curruser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrVerDocNoOriFile() As String
            Get
                Return ResourceManager.GetString("M_CurrVerDocNoOriFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currversup3ft() As String
            Get
                Return ResourceManager.GetString("M_currversup3ft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrWFInstanceNoObjCheck() As String
            Get
                Return ResourceManager.GetString("M_CurrWFInstanceNoObjCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currwfinstemques() As String
            Get
                Return ResourceManager.GetString("M_currwfinstemques", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_currwfnotcomoptai() As String
            Get
                Return ResourceManager.GetString("M_currwfnotcomoptai", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_CurrWFOnlyOneStepNotCreateWFInstance() As String
            Get
                Return ResourceManager.GetString("M_CurrWFOnlyOneStepNotCreateWFInstance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_curuseddb() As String
            Get
                Return ResourceManager.GetString("M_curuseddb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_custeminquestion() As String
            Get
                Return ResourceManager.GetString("M_custeminquestion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_daihao() As String
            Get
                Return ResourceManager.GetString("M_daihao", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_daihaoexist() As String
            Get
                Return ResourceManager.GetString("M_daihaoexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_daihaofeature() As String
            Get
                Return ResourceManager.GetString("M_daihaofeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_daihaoisnotnull() As String
            Get
                Return ResourceManager.GetString("M_daihaoisnotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DailyRecord() As String
            Get
                Return ResourceManager.GetString("M_DailyRecord", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Data() As String
            Get
                Return ResourceManager.GetString("M_Data", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_dataalrupdwhesave() As String
            Get
                Return ResourceManager.GetString("M_dataalrupdwhesave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DataDictionaryNotDefined() As String
            Get
                Return ResourceManager.GetString("M_DataDictionaryNotDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DataDirectoryHadExistObj() As String
            Get
                Return ResourceManager.GetString("M_DataDirectoryHadExistObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_dataexperror() As String
            Get
                Return ResourceManager.GetString("M_dataexperror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DataExport() As String
            Get
                Return ResourceManager.GetString("M_DataExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_dataRead() As String
            Get
                Return ResourceManager.GetString("M_dataRead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_datarelesavesucc() As String
            Get
                Return ResourceManager.GetString("M_datarelesavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DataTypeNotMatchNumber() As String
            Get
                Return ResourceManager.GetString("M_DataTypeNotMatchNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_dayErr() As String
            Get
                Return ResourceManager.GetString("M_dayErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DCFW() As String
            Get
                Return ResourceManager.GetString("M_DCFW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Decompression() As String
            Get
                Return ResourceManager.GetString("M_Decompression", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DecompressionFailure() As String
            Get
                Return ResourceManager.GetString("M_DecompressionFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_deComputer() As String
            Get
                Return ResourceManager.GetString("M_deComputer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_defasetiscurrparttype() As String
            Get
                Return ResourceManager.GetString("M_defasetiscurrparttype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_defreptem() As String
            Get
                Return ResourceManager.GetString("M_defreptem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_delallvsor() As String
            Get
                Return ResourceManager.GetString("M_delallvsor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DelBT() As String
            Get
                Return ResourceManager.GetString("M_DelBT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DelChangeRelationsThenDelView() As String
            Get
                Return ResourceManager.GetString("M_DelChangeRelationsThenDelView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DelCircuitExample() As String
            Get
                Return ResourceManager.GetString("M_DelCircuitExample", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DelConfigurationCondition() As String
            Get
                Return ResourceManager.GetString("M_DelConfigurationCondition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_delcurrwfinsupdtem() As String
            Get
                Return ResourceManager.GetString("M_delcurrwfinsupdtem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DelDataFailedReason() As String
            Get
                Return ResourceManager.GetString("M_DelDataFailedReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_deldeliver() As String
            Get
                Return ResourceManager.GetString("M_deldeliver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_deldeliverfail() As String
            Get
                Return ResourceManager.GetString("M_deldeliverfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_deldeliversucc() As String
            Get
                Return ResourceManager.GetString("M_deldeliversucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Delegatefail() As String
            Get
                Return ResourceManager.GetString("M_Delegatefail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_delete() As String
            Get
                Return ResourceManager.GetString("M_delete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DeleteConfigurationGroup() As String
            Get
                Return ResourceManager.GetString("M_DeleteConfigurationGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DeleteConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_DeleteConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DeleteConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_DeleteConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DeleteCounterTypeErrorReasons() As String
            Get
                Return ResourceManager.GetString("M_DeleteCounterTypeErrorReasons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_DeleteExample() As String
            Get
                Return ResourceManager.GetString("M_DeleteExample", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
