Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property C_DefaultStructure() As String
            Get
                Return ResourceManager.GetString("C_DefaultStructure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DefaultType() As String
            Get
                Return ResourceManager.GetString("C_DefaultType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_define() As String
            Get
                Return ResourceManager.GetString("C_define", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_defireport() As String
            Get
                Return ResourceManager.GetString("C_defireport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_defproassebm() As String
            Get
                Return ResourceManager.GetString("C_defproassebm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_defrelpro() As String
            Get
                Return ResourceManager.GetString("C_defrelpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_defreptem() As String
            Get
                Return ResourceManager.GetString("C_defreptem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelBoardT() As String
            Get
                Return ResourceManager.GetString("C_DelBoardT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delcurrtemstep() As String
            Get
                Return ResourceManager.GetString("C_delcurrtemstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_deldisk() As String
            Get
                Return ResourceManager.GetString("C_deldisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delete() As String
            Get
                Return ResourceManager.GetString("C_delete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DeleteFolderSetting() As String
            Get
                Return ResourceManager.GetString("C_DeleteFolderSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DeleteTableOption() As String
            Get
                Return ResourceManager.GetString("C_DeleteTableOption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelFiles() As String
            Get
                Return ResourceManager.GetString("C_DelFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_deliverables() As String
            Get
                Return ResourceManager.GetString("C_deliverables", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_deljoin() As String
            Get
                Return ResourceManager.GetString("C_deljoin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delobject() As String
            Get
                Return ResourceManager.GetString("C_delobject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delProautho() As String
            Get
                Return ResourceManager.GetString("C_delProautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelProductKeyWillAffectRelatedProductStructure() As String
            Get
                Return ResourceManager.GetString("C_DelProductKeyWillAffectRelatedProductStructure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelProductSubClass() As String
            Get
                Return ResourceManager.GetString("C_DelProductSubClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelProductSuccess() As String
            Get
                Return ResourceManager.GetString("C_DelProductSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelPzhuRe() As String
            Get
                Return ResourceManager.GetString("C_DelPzhuRe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelSelePartOrImgdoc() As String
            Get
                Return ResourceManager.GetString("C_DelSelePartOrImgdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelSlctT() As String
            Get
                Return ResourceManager.GetString("C_DelSlctT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delstep() As String
            Get
                Return ResourceManager.GetString("C_delstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelSubClassTheAllWillBeDelIfDel() As String
            Get
                Return ResourceManager.GetString("C_DelSubClassTheAllWillBeDelIfDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_delsubcondi() As String
            Get
                Return ResourceManager.GetString("C_delsubcondi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_deltarsubmit() As String
            Get
                Return ResourceManager.GetString("C_deltarsubmit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DelTheSelectedProductSubClassOrClass() As String
            Get
                Return ResourceManager.GetString("C_DelTheSelectedProductSubClassOrClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_deltype() As String
            Get
                Return ResourceManager.GetString("C_deltype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DeNatureIdea() As String
            Get
                Return ResourceManager.GetString("C_DeNatureIdea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Deputy() As String
            Get
                Return ResourceManager.GetString("C_Deputy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_derictcheckin() As String
            Get
                Return ResourceManager.GetString("C_derictcheckin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_dericteffect() As String
            Get
                Return ResourceManager.GetString("C_dericteffect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_des() As String
            Get
                Return ResourceManager.GetString("C_des", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_description() As String
            Get
                Return ResourceManager.GetString("C_description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Design() As String
            Get
                Return ResourceManager.GetString("C_Design", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_despdouclichanpro() As String
            Get
                Return ResourceManager.GetString("C_despdouclichanpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_detailMes() As String
            Get
                Return ResourceManager.GetString("C_detailMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_detailpro() As String
            Get
                Return ResourceManager.GetString("C_detailpro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DetectionTWP() As String
            Get
                Return ResourceManager.GetString("C_DetectionTWP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_devgroup() As String
            Get
                Return ResourceManager.GetString("C_devgroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DfHFOrD() As String
            Get
                Return ResourceManager.GetString("C_DfHFOrD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Digit() As String
            Get
                Return ResourceManager.GetString("C_Digit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_dingwei() As String
            Get
                Return ResourceManager.GetString("C_dingwei", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Disable() As String
            Get
                Return ResourceManager.GetString("C_Disable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DisplaySet() As String
            Get
                Return ResourceManager.GetString("C_DisplaySet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_distribution() As String
            Get
                Return ResourceManager.GetString("C_distribution", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_disuse() As String
            Get
                Return ResourceManager.GetString("C_disuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DmIdea() As String
            Get
                Return ResourceManager.GetString("C_DmIdea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_docacesscom() As String
            Get
                Return ResourceManager.GetString("C_docacesscom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DocGrantAll() As String
            Get
                Return ResourceManager.GetString("C_DocGrantAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DocRetractAll() As String
            Get
                Return ResourceManager.GetString("C_DocRetractAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DocSet() As String
            Get
                Return ResourceManager.GetString("C_DocSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DouCliOpenProStrView() As String
            Get
                Return ResourceManager.GetString("C_DouCliOpenProStrView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_download() As String
            Get
                Return ResourceManager.GetString("C_download", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DownLoadAnnex() As String
            Get
                Return ResourceManager.GetString("C_DownLoadAnnex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_downloadFile() As String
            Get
                Return ResourceManager.GetString("C_downloadFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DownLoadPath() As String
            Get
                Return ResourceManager.GetString("C_DownLoadPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_downmove() As String
            Get
                Return ResourceManager.GetString("C_downmove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Drawing() As String
            Get
                Return ResourceManager.GetString("C_Drawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_drawmenu() As String
            Get
                Return ResourceManager.GetString("C_drawmenu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_dwanntatext() As String
            Get
                Return ResourceManager.GetString("C_dwanntatext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_DwgClass() As String
            Get
                Return ResourceManager.GetString("C_DwgClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_dylId() As String
            Get
                Return ResourceManager.GetString("C_dylId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_eachusebak() As String
            Get
                Return ResourceManager.GetString("C_eachusebak", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_earlieststarttime() As String
            Get
                Return ResourceManager.GetString("C_earlieststarttime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_early() As String
            Get
                Return ResourceManager.GetString("C_early", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EditCostInfor() As String
            Get
                Return ResourceManager.GetString("C_EditCostInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EditDocument() As String
            Get
                Return ResourceManager.GetString("C_EditDocument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_editrole() As String
            Get
                Return ResourceManager.GetString("C_editrole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EditSelePartConR() As String
            Get
                Return ResourceManager.GetString("C_EditSelePartConR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EditStruc() As String
            Get
                Return ResourceManager.GetString("C_EditStruc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_edittem() As String
            Get
                Return ResourceManager.GetString("C_edittem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EffTimeSele() As String
            Get
                Return ResourceManager.GetString("C_EffTimeSele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_end() As String
            Get
                Return ResourceManager.GetString("C_end", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_EndTime() As String
            Get
                Return ResourceManager.GetString("C_EndTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_entrance() As String
            Get
                Return ResourceManager.GetString("C_entrance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_envsetting() As String
            Get
                Return ResourceManager.GetString("C_envsetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_equal() As String
            Get
                Return ResourceManager.GetString("C_equal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ermiseffect() As String
            Get
                Return ResourceManager.GetString("C_ermiseffect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ERPData() As String
            Get
                Return ResourceManager.GetString("C_ERPData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ERPInteBatExport() As String
            Get
                Return ResourceManager.GetString("C_ERPInteBatExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_erpintegra() As String
            Get
                Return ResourceManager.GetString("C_erpintegra", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ERPTable() As String
            Get
                Return ResourceManager.GetString("C_ERPTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ERPTypeSelect() As String
            Get
                Return ResourceManager.GetString("C_ERPTypeSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_exactSelect() As String
            Get
                Return ResourceManager.GetString("C_exactSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_example() As String
            Get
                Return ResourceManager.GetString("C_example", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExcelCheckresult() As String
            Get
                Return ResourceManager.GetString("C_ExcelCheckresult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExcelDataEXport() As String
            Get
                Return ResourceManager.GetString("C_ExcelDataEXport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExcelDataImport() As String
            Get
                Return ResourceManager.GetString("C_ExcelDataImport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Excelexport() As String
            Get
                Return ResourceManager.GetString("C_Excelexport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_excelimport() As String
            Get
                Return ResourceManager.GetString("C_excelimport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExcelImpSet() As String
            Get
                Return ResourceManager.GetString("C_ExcelImpSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExcelNoD() As String
            Get
                Return ResourceManager.GetString("C_ExcelNoD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Executor() As String
            Get
                Return ResourceManager.GetString("C_Executor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_exit() As String
            Get
                Return ResourceManager.GetString("C_exit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExitProStruViewWindow() As String
            Get
                Return ResourceManager.GetString("C_ExitProStruViewWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExitSystem() As String
            Get
                Return ResourceManager.GetString("C_ExitSystem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_exitwftemeditor() As String
            Get
                Return ResourceManager.GetString("C_exitwftemeditor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExitWindow() As String
            Get
                Return ResourceManager.GetString("C_ExitWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExpandAllChildNodes() As String
            Get
                Return ResourceManager.GetString("C_ExpandAllChildNodes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_expannotation() As String
            Get
                Return ResourceManager.GetString("C_expannotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExportCAPPFile() As String
            Get
                Return ResourceManager.GetString("C_ExportCAPPFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExportData() As String
            Get
                Return ResourceManager.GetString("C_ExportData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExportERPInteDataFile() As String
            Get
                Return ResourceManager.GetString("C_ExportERPInteDataFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_exportimage() As String
            Get
                Return ResourceManager.GetString("C_exportimage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExportSet() As String
            Get
                Return ResourceManager.GetString("C_ExportSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExportSummary() As String
            Get
                Return ResourceManager.GetString("C_ExportSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExpPartByProduStru() As String
            Get
                Return ResourceManager.GetString("C_ExpPartByProduStru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExpRltD() As String
            Get
                Return ResourceManager.GetString("C_ExpRltD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExpRltH() As String
            Get
                Return ResourceManager.GetString("C_ExpRltH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Extension() As String
            Get
                Return ResourceManager.GetString("C_Extension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExtractInfor() As String
            Get
                Return ResourceManager.GetString("C_ExtractInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExtractNSpcSyL() As String
            Get
                Return ResourceManager.GetString("C_ExtractNSpcSyL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExtractSpcSyL() As String
            Get
                Return ResourceManager.GetString("C_ExtractSpcSyL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_extraimport() As String
            Get
                Return ResourceManager.GetString("C_extraimport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ExtT() As String
            Get
                Return ResourceManager.GetString("C_ExtT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_failexit() As String
            Get
                Return ResourceManager.GetString("C_failexit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FailReasonIs() As String
            Get
                Return ResourceManager.GetString("C_FailReasonIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_fallbackmode() As String
            Get
                Return ResourceManager.GetString("C_fallbackmode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_favorites() As String
            Get
                Return ResourceManager.GetString("C_favorites", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FDftLEnd() As String
            Get
                Return ResourceManager.GetString("C_FDftLEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FDftREnd() As String
            Get
                Return ResourceManager.GetString("C_FDftREnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Fdl() As String
            Get
                Return ResourceManager.GetString("C_Fdl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FdLL() As String
            Get
                Return ResourceManager.GetString("C_FdLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FdSDd() As String
            Get
                Return ResourceManager.GetString("C_FdSDd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FdT() As String
            Get
                Return ResourceManager.GetString("C_FdT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_fieldname() As String
            Get
                Return ResourceManager.GetString("C_fieldname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FigureProportional() As String
            Get
                Return ResourceManager.GetString("C_FigureProportional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_filertype() As String
            Get
                Return ResourceManager.GetString("C_filertype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FileSelect() As String
            Get
                Return ResourceManager.GetString("C_FileSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_fileTypeSet() As String
            Get
                Return ResourceManager.GetString("C_fileTypeSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FileTypeSetting() As String
            Get
                Return ResourceManager.GetString("C_FileTypeSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_filetypesuffix() As String
            Get
                Return ResourceManager.GetString("C_filetypesuffix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_fillNote() As String
            Get
                Return ResourceManager.GetString("C_fillNote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_filtypcho() As String
            Get
                Return ResourceManager.GetString("C_filtypcho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindCycle() As String
            Get
                Return ResourceManager.GetString("C_FindCycle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindImgDoc() As String
            Get
                Return ResourceManager.GetString("C_FindImgDoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindPackage() As String
            Get
                Return ResourceManager.GetString("C_FindPackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindPart() As String
            Get
                Return ResourceManager.GetString("C_FindPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindPorduct() As String
            Get
                Return ResourceManager.GetString("C_FindPorduct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindPorductPart() As String
            Get
                Return ResourceManager.GetString("C_FindPorductPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindRTEditPart() As String
            Get
                Return ResourceManager.GetString("C_FindRTEditPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FindSysDocPart() As String
            Get
                Return ResourceManager.GetString("C_FindSysDocPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FirstPage() As String
            Get
                Return ResourceManager.GetString("C_FirstPage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_firstusebak() As String
            Get
                Return ResourceManager.GetString("C_firstusebak", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FIsKB() As String
            Get
                Return ResourceManager.GetString("C_FIsKB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Fix() As String
            Get
                Return ResourceManager.GetString("C_Fix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_flowcode() As String
            Get
                Return ResourceManager.GetString("C_flowcode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_flowinstset() As String
            Get
                Return ResourceManager.GetString("C_flowinstset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_flowstep() As String
            Get
                Return ResourceManager.GetString("C_flowstep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FNm() As String
            Get
                Return ResourceManager.GetString("C_FNm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FNullNOp() As String
            Get
                Return ResourceManager.GetString("C_FNullNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_form() As String
            Get
                Return ResourceManager.GetString("C_form", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_formDocclass() As String
            Get
                Return ResourceManager.GetString("C_formDocclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_formPro() As String
            Get
                Return ResourceManager.GetString("C_formPro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_formProgroSet() As String
            Get
                Return ResourceManager.GetString("C_formProgroSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_formPropageSet() As String
            Get
                Return ResourceManager.GetString("C_formPropageSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_forSpecRole() As String
            Get
                Return ResourceManager.GetString("C_forSpecRole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_founder() As String
            Get
                Return ResourceManager.GetString("C_founder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_freerollback() As String
            Get
                Return ResourceManager.GetString("C_freerollback", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Freeze() As String
            Get
                Return ResourceManager.GetString("C_Freeze", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Friday() As String
            Get
                Return ResourceManager.GetString("C_Friday", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_from() As String
            Get
                Return ResourceManager.GetString("C_from", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FSSameNOp() As String
            Get
                Return ResourceManager.GetString("C_FSSameNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FStatus() As String
            Get
                Return ResourceManager.GetString("C_FStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FTime() As String
            Get
                Return ResourceManager.GetString("C_FTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ftpStored() As String
            Get
                Return ResourceManager.GetString("C_ftpStored", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Functionalpart() As String
            Get
                Return ResourceManager.GetString("C_Functionalpart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_futuappvotask() As String
            Get
                Return ResourceManager.GetString("C_futuappvotask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_FutureApprovalTask() As String
            Get
                Return ResourceManager.GetString("C_FutureApprovalTask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Fxls() As String
            Get
                Return ResourceManager.GetString("C_Fxls", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_gantt() As String
            Get
                Return ResourceManager.GetString("C_gantt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_generaldes() As String
            Get
                Return ResourceManager.GetString("C_generaldes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_genereport() As String
            Get
                Return ResourceManager.GetString("C_genereport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_generMessage() As String
            Get
                Return ResourceManager.GetString("C_generMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_generTu() As String
            Get
                Return ResourceManager.GetString("C_generTu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_genMessage() As String
            Get
                Return ResourceManager.GetString("C_genMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_genMode() As String
            Get
                Return ResourceManager.GetString("C_genMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_greaterthan() As String
            Get
                Return ResourceManager.GetString("C_greaterthan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_greathanorequal() As String
            Get
                Return ResourceManager.GetString("C_greathanorequal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_gridDevgroup() As String
            Get
                Return ResourceManager.GetString("C_gridDevgroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_grossweight() As String
            Get
                Return ResourceManager.GetString("C_grossweight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HadUser() As String
            Get
                Return ResourceManager.GetString("C_HadUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HandConfig() As String
            Get
                Return ResourceManager.GetString("C_HandConfig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HandCreBOM() As String
            Get
                Return ResourceManager.GetString("C_HandCreBOM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_handwritten() As String
            Get
                Return ResourceManager.GetString("C_handwritten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_hastype() As String
            Get
                Return ResourceManager.GetString("C_hastype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_have() As String
            Get
                Return ResourceManager.GetString("C_have", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_heavy() As String
            Get
                Return ResourceManager.GetString("C_heavy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_heavysafdisk() As String
            Get
                Return ResourceManager.GetString("C_heavysafdisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Help() As String
            Get
                Return ResourceManager.GetString("C_Help", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HelpOnline() As String
            Get
                Return ResourceManager.GetString("C_HelpOnline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HigherOrg() As String
            Get
                Return ResourceManager.GetString("C_HigherOrg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HighestVer() As String
            Get
                Return ResourceManager.GetString("C_HighestVer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_HistoryVer() As String
            Get
                Return ResourceManager.GetString("C_HistoryVer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_hour() As String
            Get
                Return ResourceManager.GetString("C_hour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_icon() As String
            Get
                Return ResourceManager.GetString("C_icon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_id() As String
            Get
                Return ResourceManager.GetString("C_id", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IdeaImpFail() As String
            Get
                Return ResourceManager.GetString("C_IdeaImpFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IdeaImpFinish() As String
            Get
                Return ResourceManager.GetString("C_IdeaImpFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IdFdCounter() As String
            Get
                Return ResourceManager.GetString("C_IdFdCounter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IdFdSlct() As String
            Get
                Return ResourceManager.GetString("C_IdFdSlct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IfContinue() As String
            Get
                Return ResourceManager.GetString("C_IfContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IllegalPath() As String
            Get
                Return ResourceManager.GetString("C_IllegalPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImgDocIntegrityChe() As String
            Get
                Return ResourceManager.GetString("C_ImgDocIntegrityChe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImgDocLink() As String
            Get
                Return ResourceManager.GetString("C_ImgDocLink", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImgDocList() As String
            Get
                Return ResourceManager.GetString("C_ImgDocList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_imgdocselect() As String
            Get
                Return ResourceManager.GetString("C_imgdocselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_imgdocumentid() As String
            Get
                Return ResourceManager.GetString("C_imgdocumentid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_imgmenuexpwiz() As String
            Get
                Return ResourceManager.GetString("C_imgmenuexpwiz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpD() As String
            Get
                Return ResourceManager.GetString("C_ImpD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpList() As String
            Get
                Return ResourceManager.GetString("C_ImpList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_import() As String
            Get
                Return ResourceManager.GetString("C_import", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImportDList() As String
            Get
                Return ResourceManager.GetString("C_ImportDList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImportDListWait() As String
            Get
                Return ResourceManager.GetString("C_ImportDListWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_importexcel() As String
            Get
                Return ResourceManager.GetString("C_importexcel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImportExport() As String
            Get
                Return ResourceManager.GetString("C_ImportExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImportSelect() As String
            Get
                Return ResourceManager.GetString("C_ImportSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpS() As String
            Get
                Return ResourceManager.GetString("C_ImpS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpSc() As String
            Get
                Return ResourceManager.GetString("C_ImpSc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpSet() As String
            Get
                Return ResourceManager.GetString("C_ImpSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ImpSySlct() As String
            Get
                Return ResourceManager.GetString("C_ImpSySlct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_inforCount() As String
            Get
                Return ResourceManager.GetString("C_inforCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_inhpmobjcbindauth() As String
            Get
                Return ResourceManager.GetString("C_inhpmobjcbindauth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_inorder() As String
            Get
                Return ResourceManager.GetString("C_inorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Input() As String
            Get
                Return ResourceManager.GetString("C_Input", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_inputprodsubname() As String
            Get
                Return ResourceManager.GetString("C_inputprodsubname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_InsertTableOption() As String
            Get
                Return ResourceManager.GetString("C_InsertTableOption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instance() As String
            Get
                Return ResourceManager.GetString("C_instance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instancename() As String
            Get
                Return ResourceManager.GetString("C_instancename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_InstanSelect() As String
            Get
                Return ResourceManager.GetString("C_InstanSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instencreater() As String
            Get
                Return ResourceManager.GetString("C_instencreater", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instenid() As String
            Get
                Return ResourceManager.GetString("C_instenid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instenname() As String
            Get
                Return ResourceManager.GetString("C_instenname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_instensta() As String
            Get
                Return ResourceManager.GetString("C_instensta", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_integer() As String
            Get
                Return ResourceManager.GetString("C_integer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IntegratedFilePath() As String
            Get
                Return ResourceManager.GetString("C_IntegratedFilePath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_IntoProductFolder() As String
            Get
                Return ResourceManager.GetString("C_IntoProductFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_isassociate() As String
            Get
                Return ResourceManager.GetString("C_isassociate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_itemviewinfor() As String
            Get
                Return ResourceManager.GetString("C_itemviewinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_K3ERP() As String
            Get
                Return ResourceManager.GetString("C_K3ERP", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
