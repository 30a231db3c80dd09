Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property M_storfail() As String
            Get
                Return ResourceManager.GetString("M_storfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_strno() As String
            Get
                Return ResourceManager.GetString("M_strno", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StrtICheck() As String
            Get
                Return ResourceManager.GetString("M_StrtICheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_strucompare() As String
            Get
                Return ResourceManager.GetString("M_strucompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_StruErr() As String
            Get
                Return ResourceManager.GetString("M_StruErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_stsavefail() As String
            Get
                Return ResourceManager.GetString("M_stsavefail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_stsavesucc() As String
            Get
                Return ResourceManager.GetString("M_stsavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_subClass() As String
            Get
                Return ResourceManager.GetString("M_subClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubclassNameHadExistPReenter() As String
            Get
                Return ResourceManager.GetString("M_SubclassNameHadExistPReenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubConditionHaveErrorCannotBeWithBeforeSubConditonOccurLogic() As String
            Get
                Return ResourceManager.GetString("M_SubConditionHaveErrorCannotBeWithBeforeSubConditonOccurLogic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_subdirallobj() As String
            Get
                Return ResourceManager.GetString("M_subdirallobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmErrorRsn() As String
            Get
                Return ResourceManager.GetString("M_SubmErrorRsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Submitcomspchein() As String
            Get
                Return ResourceManager.GetString("M_Submitcomspchein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmitFailRsn() As String
            Get
                Return ResourceManager.GetString("M_SubmitFailRsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmitFnsh() As String
            Get
                Return ResourceManager.GetString("M_SubmitFnsh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submitstapartinforerr() As String
            Get
                Return ResourceManager.GetString("M_submitstapartinforerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submitstapartisnull() As String
            Get
                Return ResourceManager.GetString("M_submitstapartisnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submitstapartnoproinfor() As String
            Get
                Return ResourceManager.GetString("M_submitstapartnoproinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submitstapartnosfile() As String
            Get
                Return ResourceManager.GetString("M_submitstapartnosfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submitsuccfssign() As String
            Get
                Return ResourceManager.GetString("M_submitsuccfssign", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_submittask100() As String
            Get
                Return ResourceManager.GetString("M_submittask100", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmScsROr() As String
            Get
                Return ResourceManager.GetString("M_SubmScsROr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmTheoryFail() As String
            Get
                Return ResourceManager.GetString("M_SubmTheoryFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmTheoryScs() As String
            Get
                Return ResourceManager.GetString("M_SubmTheoryScs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubmWinEPCkLidNullOr() As String
            Get
                Return ResourceManager.GetString("M_SubmWinEPCkLidNullOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubordinateDocument() As String
            Get
                Return ResourceManager.GetString("M_SubordinateDocument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubordinateFile() As String
            Get
                Return ResourceManager.GetString("M_SubordinateFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubordinateViewDocNotExist() As String
            Get
                Return ResourceManager.GetString("M_SubordinateViewDocNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubordinateViewDocUploadFail() As String
            Get
                Return ResourceManager.GetString("M_SubordinateViewDocUploadFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubPartAssSort() As String
            Get
                Return ResourceManager.GetString("M_SubPartAssSort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubPartIfGenerateStructureTree() As String
            Get
                Return ResourceManager.GetString("M_SubPartIfGenerateStructureTree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubPartNotPackaged() As String
            Get
                Return ResourceManager.GetString("M_SubPartNotPackaged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubPartSaveErr() As String
            Get
                Return ResourceManager.GetString("M_SubPartSaveErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SubPartSaveSucc() As String
            Get
                Return ResourceManager.GetString("M_SubPartSaveSucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SuccCheckoutPart() As String
            Get
                Return ResourceManager.GetString("M_SuccCheckoutPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sucess() As String
            Get
                Return ResourceManager.GetString("M_sucess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SumbingPWait() As String
            Get
                Return ResourceManager.GetString("M_SumbingPWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sumtypenotnull() As String
            Get
                Return ResourceManager.GetString("M_sumtypenotnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SureT() As String
            Get
                Return ResourceManager.GetString("M_SureT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SuretToDelOrder() As String
            Get
                Return ResourceManager.GetString("M_SuretToDelOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SuretToLockOrder() As String
            Get
                Return ResourceManager.GetString("M_SuretToLockOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SuretToUnlockOrder() As String
            Get
                Return ResourceManager.GetString("M_SuretToUnlockOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SvPFFail() As String
            Get
                Return ResourceManager.GetString("M_SvPFFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SvTScERsn() As String
            Get
                Return ResourceManager.GetString("M_SvTScERsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysAexistcladata() As String
            Get
                Return ResourceManager.GetString("M_sysAexistcladata", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysDocNotVStruPSPart() As String
            Get
                Return ResourceManager.GetString("M_SysDocNotVStruPSPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysDoucument() As String
            Get
                Return ResourceManager.GetString("M_sysDoucument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysErrNotCrePart() As String
            Get
                Return ResourceManager.GetString("M_SysErrNotCrePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysESvFailRsn() As String
            Get
                Return ResourceManager.GetString("M_SysESvFailRsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysexistpart() As String
            Get
                Return ResourceManager.GetString("M_sysexistpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysMayNotDefImgDocExtDic() As String
            Get
                Return ResourceManager.GetString("M_SysMayNotDefImgDocExtDic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysNoDefineFrom() As String
            Get
                Return ResourceManager.GetString("M_SysNoDefineFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysnoperson() As String
            Get
                Return ResourceManager.GetString("M_sysnoperson", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysnotemcheck() As String
            Get
                Return ResourceManager.GetString("M_sysnotemcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysoperawait() As String
            Get
                Return ResourceManager.GetString("M_sysoperawait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_syspronocho() As String
            Get
                Return ResourceManager.GetString("M_syspronocho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysResword() As String
            Get
                Return ResourceManager.GetString("M_sysResword", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysRunmustdef() As String
            Get
                Return ResourceManager.GetString("M_sysRunmustdef", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_sysRunnotCancel() As String
            Get
                Return ResourceManager.GetString("M_sysRunnotCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SystemError() As String
            Get
                Return ResourceManager.GetString("M_SystemError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SystemProperty() As String
            Get
                Return ResourceManager.GetString("M_SystemProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Systems32FileCopyTip() As String
            Get
                Return ResourceManager.GetString("M_Systems32FileCopyTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_systnck() As String
            Get
                Return ResourceManager.GetString("M_systnck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysTNTdBwPComnBw() As String
            Get
                Return ResourceManager.GetString("M_SysTNTdBwPComnBw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_SysUsed() As String
            Get
                Return ResourceManager.GetString("M_SysUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TAddToPersonalFavoritesFailure() As String
            Get
                Return ResourceManager.GetString("M_TAddToPersonalFavoritesFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_target() As String
            Get
                Return ResourceManager.GetString("M_target", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TaskCountInformation() As String
            Get
                Return ResourceManager.GetString("M_TaskCountInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TaskList() As String
            Get
                Return ResourceManager.GetString("M_TaskList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_taskrunconfdel() As String
            Get
                Return ResourceManager.GetString("M_taskrunconfdel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TaskStatusSwitchTo() As String
            Get
                Return ResourceManager.GetString("M_TaskStatusSwitchTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tckerror() As String
            Get
                Return ResourceManager.GetString("M_tckerror", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tclasslogo() As String
            Get
                Return ResourceManager.GetString("M_tclasslogo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tclassname() As String
            Get
                Return ResourceManager.GetString("M_tclassname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TCntNFdIdS() As String
            Get
                Return ResourceManager.GetString("M_TCntNFdIdS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TDNotOp() As String
            Get
                Return ResourceManager.GetString("M_TDNotOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TemDWFailNoOutputSignInfor() As String
            Get
                Return ResourceManager.GetString("M_TemDWFailNoOutputSignInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temfileexterr() As String
            Get
                Return ResourceManager.GetString("M_temfileexterr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temidornametl() As String
            Get
                Return ResourceManager.GetString("M_temidornametl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temidtoolong() As String
            Get
                Return ResourceManager.GetString("M_temidtoolong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temnameexist() As String
            Get
                Return ResourceManager.GetString("M_temnameexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temnametoolong() As String
            Get
                Return ResourceManager.GetString("M_temnametoolong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temnotdefine() As String
            Get
                Return ResourceManager.GetString("M_temnotdefine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_temnotexist() As String
            Get
                Return ResourceManager.GetString("M_temnotexist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_templaCover() As String
            Get
                Return ResourceManager.GetString("M_templaCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_templainstance() As String
            Get
                Return ResourceManager.GetString("M_templainstance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_templapath() As String
            Get
                Return ResourceManager.GetString("M_templapath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TemporaryPathError() As String
            Get
                Return ResourceManager.GetString("M_TemporaryPathError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_textannota() As String
            Get
                Return ResourceManager.GetString("M_textannota", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TFavorites() As String
            Get
                Return ResourceManager.GetString("M_TFavorites", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thadchecknagn() As String
            Get
                Return ResourceManager.GetString("M_thadchecknagn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thadchecknofeiq() As String
            Get
                Return ResourceManager.GetString("M_thadchecknofeiq", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_THadWorkfwNMdOp() As String
            Get
                Return ResourceManager.GetString("M_THadWorkfwNMdOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_that() As String
            Get
                Return ResourceManager.GetString("M_that", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_THaveHad() As String
            Get
                Return ResourceManager.GetString("M_THaveHad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thedelivcheck() As String
            Get
                Return ResourceManager.GetString("M_thedelivcheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thedeliverable() As String
            Get
                Return ResourceManager.GetString("M_thedeliverable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thefollowobj() As String
            Get
                Return ResourceManager.GetString("M_thefollowobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheModHadBeByReport() As String
            Get
                Return ResourceManager.GetString("M_TheModHadBeByReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheModIdHadBeUsedPRename() As String
            Get
                Return ResourceManager.GetString("M_TheModIdHadBeUsedPRename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Then() As String
            Get
                Return ResourceManager.GetString("M_Then", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Then1() As String
            Get
                Return ResourceManager.GetString("M_Then1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheNodeNotSuppOP() As String
            Get
                Return ResourceManager.GetString("M_TheNodeNotSuppOP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheObjHasbeenDisNoRel() As String
            Get
                Return ResourceManager.GetString("M_TheObjHasbeenDisNoRel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheObjSubmitWF() As String
            Get
                Return ResourceManager.GetString("M_TheObjSubmitWF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarIfContinue() As String
            Get
                Return ResourceManager.GetString("M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarIfContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarOptionalIfContinue() As String
            Get
                Return ResourceManager.GetString("M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarOptionalIfC" & _
                        "ontinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheOperationWillDelConfigurationVarOptionalIfContinue() As String
            Get
                Return ResourceManager.GetString("M_TheOperationWillDelConfigurationVarOptionalIfContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_theorg() As String
            Get
                Return ResourceManager.GetString("M_theorg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartAlrCheckout() As String
            Get
                Return ResourceManager.GetString("M_ThePartAlrCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartBeenDisuse() As String
            Get
                Return ResourceManager.GetString("M_ThePartBeenDisuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartCheckoutErr() As String
            Get
                Return ResourceManager.GetString("M_ThePartCheckoutErr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartHadExist() As String
            Get
                Return ResourceManager.GetString("M_ThePartHadExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartHasHversion() As String
            Get
                Return ResourceManager.GetString("M_ThePartHasHversion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartNoEffect() As String
            Get
                Return ResourceManager.GetString("M_ThePartNoEffect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThePartNoPerToCheckout() As String
            Get
                Return ResourceManager.GetString("M_ThePartNoPerToCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_therefwhecontinue() As String
            Get
                Return ResourceManager.GetString("M_therefwhecontinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thesame() As String
            Get
                Return ResourceManager.GetString("M_thesame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thetbe() As String
            Get
                Return ResourceManager.GetString("M_thetbe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheTHadBe() As String
            Get
                Return ResourceManager.GetString("M_TheTHadBe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheTHadExist() As String
            Get
                Return ResourceManager.GetString("M_TheTHadExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheTTypeNSptVsCmpr() As String
            Get
                Return ResourceManager.GetString("M_TheTTypeNSptVsCmpr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thetvsdelor() As String
            Get
                Return ResourceManager.GetString("M_thetvsdelor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheUserTheT() As String
            Get
                Return ResourceManager.GetString("M_TheUserTheT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheWBSDictionaryNotExist() As String
            Get
                Return ResourceManager.GetString("M_TheWBSDictionaryNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TheWBSDictionaryWorkItemNullPEditThenUsed() As String
            Get
                Return ResourceManager.GetString("M_TheWBSDictionaryWorkItemNullPEditThenUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThisFeatureOnlyAppliesToThreeDimensionalImgdoc() As String
            Get
                Return ResourceManager.GetString("M_ThisFeatureOnlyAppliesToThreeDimensionalImgdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thisflowhaveerr() As String
            Get
                Return ResourceManager.GetString("M_thisflowhaveerr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThisNoticeIsInvalid() As String
            Get
                Return ResourceManager.GetString("M_ThisNoticeIsInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thisopwilldel() As String
            Get
                Return ResourceManager.GetString("M_thisopwilldel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_thispernotbelorg() As String
            Get
                Return ResourceManager.GetString("M_thispernotbelorg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThisProcedureAlreadyRunning() As String
            Get
                Return ResourceManager.GetString("M_ThisProcedureAlreadyRunning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_THRecords() As String
            Get
                Return ResourceManager.GetString("M_THRecords", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Three() As String
            Get
                Return ResourceManager.GetString("M_Three", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_threedimdate() As String
            Get
                Return ResourceManager.GetString("M_threedimdate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_ThreeEIntegCtrlPC() As String
            Get
                Return ResourceManager.GetString("M_ThreeEIntegCtrlPC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tiao() As String
            Get
                Return ResourceManager.GetString("M_tiao", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TidHvNullNStg() As String
            Get
                Return ResourceManager.GetString("M_TidHvNullNStg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TIdNNSv() As String
            Get
                Return ResourceManager.GetString("M_TIdNNSv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TIdNotMeetFTPStoreRules() As String
            Get
                Return ResourceManager.GetString("M_TIdNotMeetFTPStoreRules", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TIdNull() As String
            Get
                Return ResourceManager.GetString("M_TIdNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TIdSC() As String
            Get
                Return ResourceManager.GetString("M_TIdSC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TIdSCF() As String
            Get
                Return ResourceManager.GetString("M_TIdSCF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_time() As String
            Get
                Return ResourceManager.GetString("M_time", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Times() As String
            Get
                Return ResourceManager.GetString("M_Times", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TimesBeQuote() As String
            Get
                Return ResourceManager.GetString("M_TimesBeQuote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titbarextfinexi() As String
            Get
                Return ResourceManager.GetString("M_titbarextfinexi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titbarextnull() As String
            Get
                Return ResourceManager.GetString("M_titbarextnull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_title() As String
            Get
                Return ResourceManager.GetString("M_title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titleChopartid() As String
            Get
                Return ResourceManager.GetString("M_titleChopartid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titleChopartname() As String
            Get
                Return ResourceManager.GetString("M_titleChopartname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titleChotuid() As String
            Get
                Return ResourceManager.GetString("M_titleChotuid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TitleNull() As String
            Get
                Return ResourceManager.GetString("M_TitleNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titlePartpro() As String
            Get
                Return ResourceManager.GetString("M_titlePartpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TitlePro() As String
            Get
                Return ResourceManager.GetString("M_TitlePro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TitleTidNNStg() As String
            Get
                Return ResourceManager.GetString("M_TitleTidNNStg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_titleTupro() As String
            Get
                Return ResourceManager.GetString("M_titleTupro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TitlMessNull() As String
            Get
                Return ResourceManager.GetString("M_TitlMessNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TLdFail() As String
            Get
                Return ResourceManager.GetString("M_TLdFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TMainTableNoRecordDataErrorOperationFailure() As String
            Get
                Return ResourceManager.GetString("M_TMainTableNoRecordDataErrorOperationFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNChgNOp() As String
            Get
                Return ResourceManager.GetString("M_TNChgNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tnckqx() As String
            Get
                Return ResourceManager.GetString("M_tnckqx", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNdThirdBrowser() As String
            Get
                Return ResourceManager.GetString("M_TNdThirdBrowser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNIdNSv() As String
            Get
                Return ResourceManager.GetString("M_TNIdNSv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNNRL() As String
            Get
                Return ResourceManager.GetString("M_TNNRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNSupportSigNOp() As String
            Get
                Return ResourceManager.GetString("M_TNSupportSigNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNTypNSv() As String
            Get
                Return ResourceManager.GetString("M_TNTypNSv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TNullSubmitOr() As String
            Get
                Return ResourceManager.GetString("M_TNullSubmitOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_to() As String
            Get
                Return ResourceManager.GetString("M_to", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TObjImpE() As String
            Get
                Return ResourceManager.GetString("M_TObjImpE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TobjNRAnySys() As String
            Get
                Return ResourceManager.GetString("M_TobjNRAnySys", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TOnlyOneVsCnCmprNOp() As String
            Get
                Return ResourceManager.GetString("M_TOnlyOneVsCnCmprNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_toOverrange() As String
            Get
                Return ResourceManager.GetString("M_toOverrange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_total() As String
            Get
                Return ResourceManager.GetString("M_total", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TranRule() As String
            Get
                Return ResourceManager.GetString("M_TranRule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_transfail() As String
            Get
                Return ResourceManager.GetString("M_transfail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_treledelcom() As String
            Get
                Return ResourceManager.GetString("M_treledelcom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TReM() As String
            Get
                Return ResourceManager.GetString("M_TReM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TReMF() As String
            Get
                Return ResourceManager.GetString("M_TReMF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TRFail() As String
            Get
                Return ResourceManager.GetString("M_TRFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TRLCnEditByTheUser() As String
            Get
                Return ResourceManager.GetString("M_TRLCnEditByTheUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TRR() As String
            Get
                Return ResourceManager.GetString("M_TRR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TRScs() As String
            Get
                Return ResourceManager.GetString("M_TRScs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TRSExtractFail() As String
            Get
                Return ResourceManager.GetString("M_TRSExtractFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TScLdFail() As String
            Get
                Return ResourceManager.GetString("M_TScLdFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TScNmNullCnExtract() As String
            Get
                Return ResourceManager.GetString("M_TScNmNullCnExtract", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TSlctError() As String
            Get
                Return ResourceManager.GetString("M_TSlctError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TSubmit() As String
            Get
                Return ResourceManager.GetString("M_TSubmit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TSummary() As String
            Get
                Return ResourceManager.GetString("M_TSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TSvScsFdWorkflowOr() As String
            Get
                Return ResourceManager.GetString("M_TSvScsFdWorkflowOr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeHadExistTheIdAndNameCannotSame() As String
            Get
                Return ResourceManager.GetString("M_TTypeHadExistTheIdAndNameCannotSame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeIdUsedInPartTypeReenter() As String
            Get
                Return ResourceManager.GetString("M_TTypeIdUsedInPartTypeReenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeNameHadExistInputOtheNameThenSave() As String
            Get
                Return ResourceManager.GetString("M_TTypeNameHadExistInputOtheNameThenSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeNameUsedInPartTypeReenter() As String
            Get
                Return ResourceManager.GetString("M_TTypeNameUsedInPartTypeReenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeNRS() As String
            Get
                Return ResourceManager.GetString("M_TTypeNRS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TTypeNull() As String
            Get
                Return ResourceManager.GetString("M_TTypeNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tuExtract() As String
            Get
                Return ResourceManager.GetString("M_tuExtract", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tuExtrsavesucess() As String
            Get
                Return ResourceManager.GetString("M_tuExtrsavesucess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tuTempsavesucc() As String
            Get
                Return ResourceManager.GetString("M_tuTempsavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tutypedelsubtu() As String
            Get
                Return ResourceManager.GetString("M_tutypedelsubtu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tuTypesavesucc() As String
            Get
                Return ResourceManager.GetString("M_tuTypesavesucc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_tuTypetemno() As String
            Get
                Return ResourceManager.GetString("M_tuTypetemno", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TVersionCompare() As String
            Get
                Return ResourceManager.GetString("M_TVersionCompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TVs() As String
            Get
                Return ResourceManager.GetString("M_TVs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TVsShow() As String
            Get
                Return ResourceManager.GetString("M_TVsShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_txtFile() As String
            Get
                Return ResourceManager.GetString("M_txtFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_txtFram() As String
            Get
                Return ResourceManager.GetString("M_txtFram", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TypDiffReL() As String
            Get
                Return ResourceManager.GetString("M_TypDiffReL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TypeNBeNOp() As String
            Get
                Return ResourceManager.GetString("M_TypeNBeNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TypeNm() As String
            Get
                Return ResourceManager.GetString("M_TypeNm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_typenotbindcurr() As String
            Get
                Return ResourceManager.GetString("M_typenotbindcurr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_TypeT() As String
            Get
                Return ResourceManager.GetString("M_TypeT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_unabletoobinfor() As String
            Get
                Return ResourceManager.GetString("M_unabletoobinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_under() As String
            Get
                Return ResourceManager.GetString("M_under", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_undercount() As String
            Get
                Return ResourceManager.GetString("M_undercount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_undercreate() As String
            Get
                Return ResourceManager.GetString("M_undercreate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Undetermined() As String
            Get
                Return ResourceManager.GetString("M_Undetermined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_UnexpectedErrorOccurredContactSoftwareVendor() As String
            Get
                Return ResourceManager.GetString("M_UnexpectedErrorOccurredContactSoftwareVendor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_UnlockOrder() As String
            Get
                Return ResourceManager.GetString("M_UnlockOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_UnLockSucc() As String
            Get
                Return ResourceManager.GetString("M_UnLockSucc", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
