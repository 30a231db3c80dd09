Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property M_reach() As String
            Get
                Return ResourceManager.GetString("M_reach", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_read() As String
            Get
                Return ResourceManager.GetString("M_read", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ReadDatabaseVersionMatchTip() As String
            Get
                Return ResourceManager.GetString("M_ReadDatabaseVersionMatchTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_readerointconferr() As String
            Get
                Return ResourceManager.GetString("M_readerointconferr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_readintconfailcheck() As String
            Get
                Return ResourceManager.GetString("M_readintconfailcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_readsapintconffail() As String
            Get
                Return ResourceManager.GetString("M_readsapintconffail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_recMesNum() As String
            Get
                Return ResourceManager.GetString("M_recMesNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Reconfiguration() As String
            Get
                Return ResourceManager.GetString("M_Reconfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_recordnottreat() As String
            Get
                Return ResourceManager.GetString("M_recordnottreat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RedSubPartDifferentBlueNumberDifferentGreenVersionDifferent() As String
            Get
                Return ResourceManager.GetString("M_RedSubPartDifferentBlueNumberDifferentGreenVersionDifferent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RefreshConfigurationVarFailed() As String
            Get
                Return ResourceManager.GetString("M_RefreshConfigurationVarFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RefreshConfigurationVarGetValueFailed() As String
            Get
                Return ResourceManager.GetString("M_RefreshConfigurationVarGetValueFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RefreshFailed() As String
            Get
                Return ResourceManager.GetString("M_RefreshFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_refwhecontinue() As String
            Get
                Return ResourceManager.GetString("M_refwhecontinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RegisteredUserUseVersionInfor() As String
            Get
                Return ResourceManager.GetString("M_RegisteredUserUseVersionInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reladiffmedlineint() As String
            Get
                Return ResourceManager.GetString("M_reladiffmedlineint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RelateFileFailure() As String
            Get
                Return ResourceManager.GetString("M_RelateFileFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_releaseorder() As String
            Get
                Return ResourceManager.GetString("M_releaseorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_releLogonotnull() As String
            Get
                Return ResourceManager.GetString("M_releLogonotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_relenamenotnull() As String
            Get
                Return ResourceManager.GetString("M_relenamenotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_relesavesucc() As String
            Get
                Return ResourceManager.GetString("M_relesavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_relobjautho() As String
            Get
                Return ResourceManager.GetString("M_relobjautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_relObjcount() As String
            Get
                Return ResourceManager.GetString("M_relObjcount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_relpart() As String
            Get
                Return ResourceManager.GetString("M_relpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reltudang() As String
            Get
                Return ResourceManager.GetString("M_reltudang", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Remarks() As String
            Get
                Return ResourceManager.GetString("M_Remarks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RemoveSubclassProduct() As String
            Get
                Return ResourceManager.GetString("M_RemoveSubclassProduct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RenewL() As String
            Get
                Return ResourceManager.GetString("M_RenewL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RenewTFnsh() As String
            Get
                Return ResourceManager.GetString("M_RenewTFnsh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reperrorcheck() As String
            Get
                Return ResourceManager.GetString("M_reperrorcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ReplacePart() As String
            Get
                Return ResourceManager.GetString("M_ReplacePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ReportModIdHadExistPRename() As String
            Get
                Return ResourceManager.GetString("M_ReportModIdHadExistPRename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_repprecount() As String
            Get
                Return ResourceManager.GetString("M_repprecount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reppreview() As String
            Get
                Return ResourceManager.GetString("M_reppreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_represunull() As String
            Get
                Return ResourceManager.GetString("M_represunull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_repsavefail() As String
            Get
                Return ResourceManager.GetString("M_repsavefail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_repsavesucc() As String
            Get
                Return ResourceManager.GetString("M_repsavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reptemsfnotexist() As String
            Get
                Return ResourceManager.GetString("M_reptemsfnotexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reptidandobjnotnull() As String
            Get
                Return ResourceManager.GetString("M_reptidandobjnotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reptypeidnotnull() As String
            Get
                Return ResourceManager.GetString("M_reptypeidnotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reselectobjtype() As String
            Get
                Return ResourceManager.GetString("M_reselectobjtype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reSet() As String
            Get
                Return ResourceManager.GetString("M_reSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_resourContr() As String
            Get
                Return ResourceManager.GetString("M_resourContr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_resouvalue() As String
            Get
                Return ResourceManager.GetString("M_resouvalue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_reversionis() As String
            Get
                Return ResourceManager.GetString("M_reversionis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_revfail() As String
            Get
                Return ResourceManager.GetString("M_revfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_revfailres() As String
            Get
                Return ResourceManager.GetString("M_revfailres", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_revobjberefwhegivetip() As String
            Get
                Return ResourceManager.GetString("M_revobjberefwhegivetip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RevokeImgDocObj() As String
            Get
                Return ResourceManager.GetString("M_RevokeImgDocObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RevokeSucc() As String
            Get
                Return ResourceManager.GetString("M_RevokeSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_revorole() As String
            Get
                Return ResourceManager.GetString("M_revorole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RnTENOp() As String
            Get
                Return ResourceManager.GetString("M_RnTENOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_role() As String
            Get
                Return ResourceManager.GetString("M_role", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_roleAuthori() As String
            Get
                Return ResourceManager.GetString("M_roleAuthori", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_roleDelOper() As String
            Get
                Return ResourceManager.GetString("M_roleDelOper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_roledouseleerr() As String
            Get
                Return ResourceManager.GetString("M_roledouseleerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RootNodeCantDel() As String
            Get
                Return ResourceManager.GetString("M_RootNodeCantDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RootNodeNotAllowToRevoke() As String
            Get
                Return ResourceManager.GetString("M_RootNodeNotAllowToRevoke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RootTask() As String
            Get
                Return ResourceManager.GetString("M_RootTask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RR() As String
            Get
                Return ResourceManager.GetString("M_RR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RRHad() As String
            Get
                Return ResourceManager.GetString("M_RRHad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RRScs() As String
            Get
                Return ResourceManager.GetString("M_RRScs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Rslt() As String
            Get
                Return ResourceManager.GetString("M_Rslt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RsnNullReinputSch() As String
            Get
                Return ResourceManager.GetString("M_RsnNullReinputSch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_RTObj() As String
            Get
                Return ResourceManager.GetString("M_RTObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_safdiskfileall() As String
            Get
                Return ResourceManager.GetString("M_safdiskfileall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_samename() As String
            Get
                Return ResourceManager.GetString("M_samename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sameopinval() As String
            Get
                Return ResourceManager.GetString("M_sameopinval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sapisfileconterr() As String
            Get
                Return ResourceManager.GetString("M_sapisfileconterr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_saRolenotDel() As String
            Get
                Return ResourceManager.GetString("M_saRolenotDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_saSystemman() As String
            Get
                Return ResourceManager.GetString("M_saSystemman", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_saveasupdwfid() As String
            Get
                Return ResourceManager.GetString("M_saveasupdwfid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveCounterTypeErrorReasons() As String
            Get
                Return ResourceManager.GetString("M_SaveCounterTypeErrorReasons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveDataFailedReason() As String
            Get
                Return ResourceManager.GetString("M_SaveDataFailedReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveDifferenceFile() As String
            Get
                Return ResourceManager.GetString("M_SaveDifferenceFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_savefail() As String
            Get
                Return ResourceManager.GetString("M_savefail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_savefile() As String
            Get
                Return ResourceManager.GetString("M_savefile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_saveMes() As String
            Get
                Return ResourceManager.GetString("M_saveMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveOrderDifferenceErrorReason() As String
            Get
                Return ResourceManager.GetString("M_SaveOrderDifferenceErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_saveprocefail() As String
            Get
                Return ResourceManager.GetString("M_saveprocefail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_savesucc() As String
            Get
                Return ResourceManager.GetString("M_savesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveToPersonalFolderErrReason() As String
            Get
                Return ResourceManager.GetString("M_SaveToPersonalFolderErrReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SaveToPersonalFolderSucc() As String
            Get
                Return ResourceManager.GetString("M_SaveToPersonalFolderSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_savpolsetincorr() As String
            Get
                Return ResourceManager.GetString("M_savpolsetincorr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_say() As String
            Get
                Return ResourceManager.GetString("M_say", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScanOrder() As String
            Get
                Return ResourceManager.GetString("M_ScanOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScanOrderBOM() As String
            Get
                Return ResourceManager.GetString("M_ScanOrderBOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScanProduct() As String
            Get
                Return ResourceManager.GetString("M_ScanProduct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScanSubclass() As String
            Get
                Return ResourceManager.GetString("M_ScanSubclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScanView() As String
            Get
                Return ResourceManager.GetString("M_ScanView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScFLdFail() As String
            Get
                Return ResourceManager.GetString("M_ScFLdFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScFLdScs() As String
            Get
                Return ResourceManager.GetString("M_ScFLdScs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ScheduleDeadlineExtraLong() As String
            Get
                Return ResourceManager.GetString("M_ScheduleDeadlineExtraLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SchOkOrAgain() As String
            Get
                Return ResourceManager.GetString("M_SchOkOrAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_searchcount() As String
            Get
                Return ResourceManager.GetString("M_searchcount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_searresulist() As String
            Get
                Return ResourceManager.GetString("M_searresulist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seclevelchange() As String
            Get
                Return ResourceManager.GetString("M_seclevelchange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SecondTUpLdFail() As String
            Get
                Return ResourceManager.GetString("M_SecondTUpLdFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SecondTZipUpLdFail() As String
            Get
                Return ResourceManager.GetString("M_SecondTZipUpLdFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seculevel() As String
            Get
                Return ResourceManager.GetString("M_seculevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleCalen() As String
            Get
                Return ResourceManager.GetString("M_seleCalen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleCancRefreshData() As String
            Get
                Return ResourceManager.GetString("M_SeleCancRefreshData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selecheckrule() As String
            Get
                Return ResourceManager.GetString("M_selecheckrule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleconderror() As String
            Get
                Return ResourceManager.GetString("M_seleconderror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selecondiisnull() As String
            Get
                Return ResourceManager.GetString("M_selecondiisnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleConfMergDupOption() As String
            Get
                Return ResourceManager.GetString("M_SeleConfMergDupOption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selectAgain() As String
            Get
                Return ResourceManager.GetString("M_selectAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selectall() As String
            Get
                Return ResourceManager.GetString("M_selectall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectConfigurationRelation() As String
            Get
                Return ResourceManager.GetString("M_SelectConfigurationRelation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_SelectConfigurationVarGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectConfigurationVarValue() As String
            Get
                Return ResourceManager.GetString("M_SelectConfigurationVarValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectConfigurationVarValueFromTheList() As String
            Get
                Return ResourceManager.GetString("M_SelectConfigurationVarValueFromTheList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selectde() As String
            Get
                Return ResourceManager.GetString("M_selectde", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectedObject() As String
            Get
                Return ResourceManager.GetString("M_SelectedObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectExportType() As String
            Get
                Return ResourceManager.GetString("M_SelectExportType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectNeedCompareParts() As String
            Get
                Return ResourceManager.GetString("M_SelectNeedCompareParts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectOperator() As String
            Get
                Return ResourceManager.GetString("M_SelectOperator", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectOrder() As String
            Get
                Return ResourceManager.GetString("M_SelectOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectPath() As String
            Get
                Return ResourceManager.GetString("M_SelectPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectRelation() As String
            Get
                Return ResourceManager.GetString("M_SelectRelation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SelectStructureTreeNodeThenCheckOperation() As String
            Get
                Return ResourceManager.GetString("M_SelectStructureTreeNodeThenCheckOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selectTemp() As String
            Get
                Return ResourceManager.GetString("M_selectTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seledatadirnobindimt() As String
            Get
                Return ResourceManager.GetString("M_seledatadirnobindimt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seledelstep() As String
            Get
                Return ResourceManager.GetString("M_seledelstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleDelType() As String
            Get
                Return ResourceManager.GetString("M_seleDelType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seledwimgdoc() As String
            Get
                Return ResourceManager.GetString("M_seledwimgdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleerror() As String
            Get
                Return ResourceManager.GetString("M_seleerror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleexpfile() As String
            Get
                Return ResourceManager.GetString("M_seleexpfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleexpfolder() As String
            Get
                Return ResourceManager.GetString("M_seleexpfolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selefbstep() As String
            Get
                Return ResourceManager.GetString("M_selefbstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleflowstep() As String
            Get
                Return ResourceManager.GetString("M_seleflowstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleFram() As String
            Get
                Return ResourceManager.GetString("M_seleFram", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleFunctionalPart() As String
            Get
                Return ResourceManager.GetString("M_SeleFunctionalPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selenextstep() As String
            Get
                Return ResourceManager.GetString("M_selenextstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleobjtyperesele() As String
            Get
                Return ResourceManager.GetString("M_seleobjtyperesele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleOptionPart() As String
            Get
                Return ResourceManager.GetString("M_SeleOptionPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleoutputpath() As String
            Get
                Return ResourceManager.GetString("M_seleoutputpath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selepart() As String
            Get
                Return ResourceManager.GetString("M_selepart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_seleReciver() As String
            Get
                Return ResourceManager.GetString("M_seleReciver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selereqset() As String
            Get
                Return ResourceManager.GetString("M_selereqset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selesetautho() As String
            Get
                Return ResourceManager.GetString("M_selesetautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selesetauthorole() As String
            Get
                Return ResourceManager.GetString("M_selesetauthorole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selesetauthouser() As String
            Get
                Return ResourceManager.GetString("M_selesetauthouser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selestordatadir() As String
            Get
                Return ResourceManager.GetString("M_selestordatadir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selestorimgpagetype() As String
            Get
                Return ResourceManager.GetString("M_selestorimgpagetype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selestorstandpart() As String
            Get
                Return ResourceManager.GetString("M_selestorstandpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selewfinvallnstep() As String
            Get
                Return ResourceManager.GetString("M_selewfinvallnstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleWFStepIsnullNoCreateIns() As String
            Get
                Return ResourceManager.GetString("M_SeleWFStepIsnullNoCreateIns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SeleWorkFlowTemId() As String
            Get
                Return ResourceManager.GetString("M_SeleWorkFlowTemId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selexportimg() As String
            Get
                Return ResourceManager.GetString("M_selexportimg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selfilepath() As String
            Get
                Return ResourceManager.GetString("M_selfilepath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_selrepopfield() As String
            Get
                Return ResourceManager.GetString("M_selrepopfield", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sendCdlFile() As String
            Get
                Return ResourceManager.GetString("M_sendCdlFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sendCdlTxt() As String
            Get
                Return ResourceManager.GetString("M_sendCdlTxt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sendSMes() As String
            Get
                Return ResourceManager.GetString("M_sendSMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sendSuc() As String
            Get
                Return ResourceManager.GetString("M_sendSuc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_set() As String
            Get
                Return ResourceManager.GetString("M_set", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setclaprosucc() As String
            Get
                Return ResourceManager.GetString("M_setclaprosucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setclaprosuccRes() As String
            Get
                Return ResourceManager.GetString("M_setclaprosuccRes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SetConfigurationParameter() As String
            Get
                Return ResourceManager.GetString("M_SetConfigurationParameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setnodestaerr() As String
            Get
                Return ResourceManager.GetString("M_setnodestaerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setobjectpermis() As String
            Get
                Return ResourceManager.GetString("M_setobjectpermis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setPath() As String
            Get
                Return ResourceManager.GetString("M_setPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setProcessPer() As String
            Get
                Return ResourceManager.GetString("M_setProcessPer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setProduSubper() As String
            Get
                Return ResourceManager.GetString("M_setProduSubper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setProperPer() As String
            Get
                Return ResourceManager.GetString("M_setProperPer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setproviewsucc() As String
            Get
                Return ResourceManager.GetString("M_setproviewsucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SetRightInformationToPartPropertyIs() As String
            Get
                Return ResourceManager.GetString("M_SetRightInformationToPartPropertyIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setSCautho() As String
            Get
                Return ResourceManager.GetString("M_setSCautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setTIautho() As String
            Get
                Return ResourceManager.GetString("M_setTIautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SetViewParameter() As String
            Get
                Return ResourceManager.GetString("M_SetViewParameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_setWFautho() As String
            Get
                Return ResourceManager.GetString("M_setWFautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_severContactsa() As String
            Get
                Return ResourceManager.GetString("M_severContactsa", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SFNmErrorNLd() As String
            Get
                Return ResourceManager.GetString("M_SFNmErrorNLd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_shortcutsin() As String
            Get
                Return ResourceManager.GetString("M_shortcutsin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ShouldbeNumber() As String
            Get
                Return ResourceManager.GetString("M_ShouldbeNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ShowDifferences() As String
            Get
                Return ResourceManager.GetString("M_ShowDifferences", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ShowDifferenceSituation() As String
            Get
                Return ResourceManager.GetString("M_ShowDifferenceSituation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ShowDifferenceSituationErrorReason() As String
            Get
                Return ResourceManager.GetString("M_ShowDifferenceSituationErrorReason", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SignImgDwFail() As String
            Get
                Return ResourceManager.GetString("M_SignImgDwFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SimpleConditionNeedOneConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_SimpleConditionNeedOneConfigurationVar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SIsNo() As String
            Get
                Return ResourceManager.GetString("M_SIsNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SLC() As String
            Get
                Return ResourceManager.GetString("M_SLC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctBTDelOp() As String
            Get
                Return ResourceManager.GetString("M_SlctBTDelOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctBTLdOp() As String
            Get
                Return ResourceManager.GetString("M_SlctBTLdOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctBTVwOp() As String
            Get
                Return ResourceManager.GetString("M_SlctBTVwOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctDelT() As String
            Get
                Return ResourceManager.GetString("M_SlctDelT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctFEncryCnScF() As String
            Get
                Return ResourceManager.GetString("M_SlctFEncryCnScF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctFiles() As String
            Get
                Return ResourceManager.GetString("M_SlctFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctFN() As String
            Get
                Return ResourceManager.GetString("M_SlctFN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctOpenT() As String
            Get
                Return ResourceManager.GetString("M_SlctOpenT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctTTypEdit() As String
            Get
                Return ResourceManager.GetString("M_SlctTTypEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SlctViewT() As String
            Get
                Return ResourceManager.GetString("M_SlctViewT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SLdFailSa() As String
            Get
                Return ResourceManager.GetString("M_SLdFailSa", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SLMarkRe() As String
            Get
                Return ResourceManager.GetString("M_SLMarkRe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SLPro() As String
            Get
                Return ResourceManager.GetString("M_SLPro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_someinstance() As String
            Get
                Return ResourceManager.GetString("M_someinstance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sortMustint() As String
            Get
                Return ResourceManager.GetString("M_sortMustint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sotcalrexist() As String
            Get
                Return ResourceManager.GetString("M_sotcalrexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sotcisnotnull() As String
            Get
                Return ResourceManager.GetString("M_sotcisnotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_source() As String
            Get
                Return ResourceManager.GetString("M_source", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SourceFileFailure() As String
            Get
                Return ResourceManager.GetString("M_SourceFileFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_specDate() As String
            Get
                Return ResourceManager.GetString("M_specDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SpecExecutorNotCreateWF() As String
            Get
                Return ResourceManager.GetString("M_SpecExecutorNotCreateWF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_spetemleader() As String
            Get
                Return ResourceManager.GetString("M_spetemleader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SProductNRId() As String
            Get
                Return ResourceManager.GetString("M_SProductNRId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SQLStatementBe() As String
            Get
                Return ResourceManager.GetString("M_SQLStatementBe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SSS() As String
            Get
                Return ResourceManager.GetString("M_SSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_staff() As String
            Get
                Return ResourceManager.GetString("M_staff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_standpart() As String
            Get
                Return ResourceManager.GetString("M_standpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StaPartInforBulkUpd() As String
            Get
                Return ResourceManager.GetString("M_StaPartInforBulkUpd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StartCompare() As String
            Get
                Return ResourceManager.GetString("M_StartCompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_startopfail() As String
            Get
                Return ResourceManager.GetString("M_startopfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_startopfinish() As String
            Get
                Return ResourceManager.GetString("M_startopfinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_startt() As String
            Get
                Return ResourceManager.GetString("M_startt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StateTransitionErrorPCheck() As String
            Get
                Return ResourceManager.GetString("M_StateTransitionErrorPCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_statranserror() As String
            Get
                Return ResourceManager.GetString("M_statranserror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_statranserrorResea() As String
            Get
                Return ResourceManager.GetString("M_statranserrorResea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_statransfail() As String
            Get
                Return ResourceManager.GetString("M_statransfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Status() As String
            Get
                Return ResourceManager.GetString("M_Status", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StatusLockOpComSucc() As String
            Get
                Return ResourceManager.GetString("M_StatusLockOpComSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StatusUnLockOpComSucc() As String
            Get
                Return ResourceManager.GetString("M_StatusUnLockOpComSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_stepnotalldel() As String
            Get
                Return ResourceManager.GetString("M_stepnotalldel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_stepsucctrans() As String
            Get
                Return ResourceManager.GetString("M_stepsucctrans", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StgDate() As String
            Get
                Return ResourceManager.GetString("M_StgDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StgP() As String
            Get
                Return ResourceManager.GetString("M_StgP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_STIdC() As String
            Get
                Return ResourceManager.GetString("M_STIdC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StorageFailTIdIs() As String
            Get
                Return ResourceManager.GetString("M_StorageFailTIdIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StorageFailureReason() As String
            Get
                Return ResourceManager.GetString("M_StorageFailureReason", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
