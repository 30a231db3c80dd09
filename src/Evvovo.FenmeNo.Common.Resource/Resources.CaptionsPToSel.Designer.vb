Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property C_pagedisplay() As String
            Get
                Return ResourceManager.GetString("C_pagedisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pageload() As String
            Get
                Return ResourceManager.GetString("C_pageload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pageswitch() As String
            Get
                Return ResourceManager.GetString("C_pageswitch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_paramFile() As String
            Get
                Return ResourceManager.GetString("C_paramFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_parentpartID() As String
            Get
                Return ResourceManager.GetString("C_parentpartID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_parentpartqua() As String
            Get
                Return ResourceManager.GetString("C_parentpartqua", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partacessper() As String
            Get
                Return ResourceManager.GetString("C_partacessper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartAndDocRelSet() As String
            Get
                Return ResourceManager.GetString("C_PartAndDocRelSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partandturel() As String
            Get
                Return ResourceManager.GetString("C_partandturel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartAssemInfor() As String
            Get
                Return ResourceManager.GetString("C_PartAssemInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartBaseInfor() As String
            Get
                Return ResourceManager.GetString("C_PartBaseInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartBasePro() As String
            Get
                Return ResourceManager.GetString("C_PartBasePro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partClassify() As String
            Get
                Return ResourceManager.GetString("C_partClassify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartCode() As String
            Get
                Return ResourceManager.GetString("C_PartCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartExtendPro() As String
            Get
                Return ResourceManager.GetString("C_PartExtendPro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partid() As String
            Get
                Return ResourceManager.GetString("C_partid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartIdOrRemarkCalculatePriority() As String
            Get
                Return ResourceManager.GetString("C_PartIdOrRemarkCalculatePriority", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partInstance() As String
            Get
                Return ResourceManager.GetString("C_partInstance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartMark() As String
            Get
                Return ResourceManager.GetString("C_PartMark", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartProAndRelPro() As String
            Get
                Return ResourceManager.GetString("C_PartProAndRelPro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partProautho() As String
            Get
                Return ResourceManager.GetString("C_partProautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partprolist() As String
            Get
                Return ResourceManager.GetString("C_partprolist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartProUpd() As String
            Get
                Return ResourceManager.GetString("C_PartProUpd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partrelation() As String
            Get
                Return ResourceManager.GetString("C_partrelation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partSecurLevel() As String
            Get
                Return ResourceManager.GetString("C_partSecurLevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partselect() As String
            Get
                Return ResourceManager.GetString("C_partselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartSet() As String
            Get
                Return ResourceManager.GetString("C_PartSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartSortAdjust() As String
            Get
                Return ResourceManager.GetString("C_PartSortAdjust", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partstoralluser() As String
            Get
                Return ResourceManager.GetString("C_partstoralluser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_partstorself() As String
            Get
                Return ResourceManager.GetString("C_partstorself", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_parttype() As String
            Get
                Return ResourceManager.GetString("C_parttype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartTypeSaveDatabaseSet() As String
            Get
                Return ResourceManager.GetString("C_PartTypeSaveDatabaseSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PartVersion() As String
            Get
                Return ResourceManager.GetString("C_PartVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_password() As String
            Get
                Return ResourceManager.GetString("C_password", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_paste() As String
            Get
                Return ResourceManager.GetString("C_paste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PasteConfCondi() As String
            Get
                Return ResourceManager.GetString("C_PasteConfCondi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PasteConfigurationState() As String
            Get
                Return ResourceManager.GetString("C_PasteConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PasterTERsn() As String
            Get
                Return ResourceManager.GetString("C_PasterTERsn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pause() As String
            Get
                Return ResourceManager.GetString("C_pause", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PdcSCode() As String
            Get
                Return ResourceManager.GetString("C_PdcSCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PdcSlct() As String
            Get
                Return ResourceManager.GetString("C_PdcSlct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pdm() As String
            Get
                Return ResourceManager.GetString("C_pdm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PDMPF() As String
            Get
                Return ResourceManager.GetString("C_PDMPF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PDMPreInteg() As String
            Get
                Return ResourceManager.GetString("C_PDMPreInteg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_perfolder() As String
            Get
                Return ResourceManager.GetString("C_perfolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_permisOutput() As String
            Get
                Return ResourceManager.GetString("C_permisOutput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PersonalInfor() As String
            Get
                Return ResourceManager.GetString("C_PersonalInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PersonalSeal() As String
            Get
                Return ResourceManager.GetString("C_PersonalSeal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_personautho() As String
            Get
                Return ResourceManager.GetString("C_personautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PF() As String
            Get
                Return ResourceManager.GetString("C_PF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PFManage() As String
            Get
                Return ResourceManager.GetString("C_PFManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_placeholder() As String
            Get
                Return ResourceManager.GetString("C_placeholder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planendtime() As String
            Get
                Return ResourceManager.GetString("C_planendtime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planendtimefrom() As String
            Get
                Return ResourceManager.GetString("C_planendtimefrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planendtimeto() As String
            Get
                Return ResourceManager.GetString("C_planendtimeto", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planstarttime() As String
            Get
                Return ResourceManager.GetString("C_planstarttime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planstarttimefrom() As String
            Get
                Return ResourceManager.GetString("C_planstarttimefrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_planstarttimeto() As String
            Get
                Return ResourceManager.GetString("C_planstarttimeto", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pleasewait() As String
            Get
                Return ResourceManager.GetString("C_pleasewait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_plotreport() As String
            Get
                Return ResourceManager.GetString("C_plotreport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PlugOpen() As String
            Get
                Return ResourceManager.GetString("C_PlugOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Popbox() As String
            Get
                Return ResourceManager.GetString("C_Popbox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PPartID() As String
            Get
                Return ResourceManager.GetString("C_PPartID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prcesTem() As String
            Get
                Return ResourceManager.GetString("C_prcesTem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prepage() As String
            Get
                Return ResourceManager.GetString("C_prepage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_print() As String
            Get
                Return ResourceManager.GetString("C_print", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PrintDate() As String
            Get
                Return ResourceManager.GetString("C_PrintDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_printed() As String
            Get
                Return ResourceManager.GetString("C_printed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PrintRelProStruRelReport() As String
            Get
                Return ResourceManager.GetString("C_PrintRelProStruRelReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_printrev() As String
            Get
                Return ResourceManager.GetString("C_printrev", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PrintTheStruImgdoc() As String
            Get
                Return ResourceManager.GetString("C_PrintTheStruImgdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_proceedit() As String
            Get
                Return ResourceManager.GetString("C_proceedit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_procesclass() As String
            Get
                Return ResourceManager.GetString("C_procesclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_processfile() As String
            Get
                Return ResourceManager.GetString("C_processfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_processname() As String
            Get
                Return ResourceManager.GetString("C_processname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_processset() As String
            Get
                Return ResourceManager.GetString("C_processset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prodcategory() As String
            Get
                Return ResourceManager.GetString("C_prodcategory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prodfolder() As String
            Get
                Return ResourceManager.GetString("C_prodfolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_produBclass() As String
            Get
                Return ResourceManager.GetString("C_produBclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProduceL() As String
            Get
                Return ResourceManager.GetString("C_ProduceL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProduceT() As String
            Get
                Return ResourceManager.GetString("C_ProduceT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductBigClassAndSubClass() As String
            Get
                Return ResourceManager.GetString("C_ProductBigClassAndSubClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductBigClassNotSupportTheOperation() As String
            Get
                Return ResourceManager.GetString("C_ProductBigClassNotSupportTheOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductCheck() As String
            Get
                Return ResourceManager.GetString("C_ProductCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductClassCannotDragAndDropToItsOtherSubClass() As String
            Get
                Return ResourceManager.GetString("C_ProductClassCannotDragAndDropToItsOtherSubClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductConfigurationStateOperation() As String
            Get
                Return ResourceManager.GetString("C_ProductConfigurationStateOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductDataExport() As String
            Get
                Return ResourceManager.GetString("C_ProductDataExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductList() As String
            Get
                Return ResourceManager.GetString("C_ProductList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductManage() As String
            Get
                Return ResourceManager.GetString("C_ProductManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductOrder() As String
            Get
                Return ResourceManager.GetString("C_ProductOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductSet() As String
            Get
                Return ResourceManager.GetString("C_ProductSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProductSubClassSuccess() As String
            Get
                Return ResourceManager.GetString("C_ProductSubClassSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_produmenucla() As String
            Get
                Return ResourceManager.GetString("C_produmenucla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_produmenupro() As String
            Get
                Return ResourceManager.GetString("C_produmenupro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_produSoft() As String
            Get
                Return ResourceManager.GetString("C_produSoft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProduStruc() As String
            Get
                Return ResourceManager.GetString("C_ProduStruc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_progrodev() As String
            Get
                Return ResourceManager.GetString("C_progrodev", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_progroInfor() As String
            Get
                Return ResourceManager.GetString("C_progroInfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_progrolist() As String
            Get
                Return ResourceManager.GetString("C_progrolist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_progroname() As String
            Get
                Return ResourceManager.GetString("C_progroname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Project() As String
            Get
                Return ResourceManager.GetString("C_Project", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectDir() As String
            Get
                Return ResourceManager.GetString("C_ProjectDir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectFolder() As String
            Get
                Return ResourceManager.GetString("C_ProjectFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectGroup() As String
            Get
                Return ResourceManager.GetString("C_ProjectGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectId() As String
            Get
                Return ResourceManager.GetString("C_ProjectId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectTask() As String
            Get
                Return ResourceManager.GetString("C_ProjectTask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ProjectTaskDir() As String
            Get
                Return ResourceManager.GetString("C_ProjectTaskDir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_proLogo() As String
            Get
                Return ResourceManager.GetString("C_proLogo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prompt() As String
            Get
                Return ResourceManager.GetString("C_prompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_proname() As String
            Get
                Return ResourceManager.GetString("C_proname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propageinfor() As String
            Get
                Return ResourceManager.GetString("C_propageinfor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propageList() As String
            Get
                Return ResourceManager.GetString("C_propageList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propagename() As String
            Get
                Return ResourceManager.GetString("C_propagename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_properedit() As String
            Get
                Return ResourceManager.GetString("C_properedit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propergroup() As String
            Get
                Return ResourceManager.GetString("C_propergroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_property() As String
            Get
                Return ResourceManager.GetString("C_property", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propertyname() As String
            Get
                Return ResourceManager.GetString("C_propertyname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_propertyval() As String
            Get
                Return ResourceManager.GetString("C_propertyval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_proReleDef() As String
            Get
                Return ResourceManager.GetString("C_proReleDef", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_proselecond() As String
            Get
                Return ResourceManager.GetString("C_proselecond", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prostrucheck() As String
            Get
                Return ResourceManager.GetString("C_prostrucheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_prostrunumoflay() As String
            Get
                Return ResourceManager.GetString("C_prostrunumoflay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_protype() As String
            Get
                Return ResourceManager.GetString("C_protype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PSelectOneConfigurationState() As String
            Get
                Return ResourceManager.GetString("C_PSelectOneConfigurationState", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PSeleExtImgDocType() As String
            Get
                Return ResourceManager.GetString("C_PSeleExtImgDocType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PSeleImgDocType() As String
            Get
                Return ResourceManager.GetString("C_PSeleImgDocType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_pword() As String
            Get
                Return ResourceManager.GetString("C_pword", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_PWorkplace() As String
            Get
                Return ResourceManager.GetString("C_PWorkplace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_quantity() As String
            Get
                Return ResourceManager.GetString("C_quantity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Query() As String
            Get
                Return ResourceManager.GetString("C_Query", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_QuitProductManage() As String
            Get
                Return ResourceManager.GetString("C_QuitProductManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_QurryMode() As String
            Get
                Return ResourceManager.GetString("C_QurryMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReadTime() As String
            Get
                Return ResourceManager.GetString("C_ReadTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_readytime() As String
            Get
                Return ResourceManager.GetString("C_readytime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_receiver() As String
            Get
                Return ResourceManager.GetString("C_receiver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_recMes() As String
            Get
                Return ResourceManager.GetString("C_recMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_recover() As String
            Get
                Return ResourceManager.GetString("C_recover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReFdS() As String
            Get
                Return ResourceManager.GetString("C_ReFdS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_referencedoc() As String
            Get
                Return ResourceManager.GetString("C_referencedoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_refresh() As String
            Get
                Return ResourceManager.GetString("C_refresh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RefreshProdStru() As String
            Get
                Return ResourceManager.GetString("C_RefreshProdStru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reladiffmedlinesubst() As String
            Get
                Return ResourceManager.GetString("C_reladiffmedlinesubst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relasamemedlinediff() As String
            Get
                Return ResourceManager.GetString("C_relasamemedlinediff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relatDef() As String
            Get
                Return ResourceManager.GetString("C_relatDef", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RelatedObject() As String
            Get
                Return ResourceManager.GetString("C_RelatedObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relateimgdoc() As String
            Get
                Return ResourceManager.GetString("C_relateimgdoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relation() As String
            Get
                Return ResourceManager.GetString("C_relation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relevance() As String
            Get
                Return ResourceManager.GetString("C_relevance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relflowinsten() As String
            Get
                Return ResourceManager.GetString("C_relflowinsten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reload() As String
            Get
                Return ResourceManager.GetString("C_reload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reloadcurrwftem() As String
            Get
                Return ResourceManager.GetString("C_reloadcurrwftem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_relobj() As String
            Get
                Return ResourceManager.GetString("C_relobj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RelPackage() As String
            Get
                Return ResourceManager.GetString("C_RelPackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Reminder() As String
            Get
                Return ResourceManager.GetString("C_Reminder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_rename() As String
            Get
                Return ResourceManager.GetString("C_rename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReNewS() As String
            Get
                Return ResourceManager.GetString("C_ReNewS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReNT() As String
            Get
                Return ResourceManager.GetString("C_ReNT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReNTPryF() As String
            Get
                Return ResourceManager.GetString("C_ReNTPryF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReNTPryFauNOp() As String
            Get
                Return ResourceManager.GetString("C_ReNTPryFauNOp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_repexpdatapre() As String
            Get
                Return ResourceManager.GetString("C_repexpdatapre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_repexpwiz() As String
            Get
                Return ResourceManager.GetString("C_repexpwiz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_repidconop() As String
            Get
                Return ResourceManager.GetString("C_repidconop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reply() As String
            Get
                Return ResourceManager.GetString("C_reply", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_repoption() As String
            Get
                Return ResourceManager.GetString("C_repoption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_report() As String
            Get
                Return ResourceManager.GetString("C_report", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReportConditionManage() As String
            Get
                Return ResourceManager.GetString("C_ReportConditionManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reportid() As String
            Get
                Return ResourceManager.GetString("C_reportid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reportname() As String
            Get
                Return ResourceManager.GetString("C_reportname", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reportpreview() As String
            Get
                Return ResourceManager.GetString("C_reportpreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reporttem() As String
            Get
                Return ResourceManager.GetString("C_reporttem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReportTemManage() As String
            Get
                Return ResourceManager.GetString("C_ReportTemManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReportTypeManage() As String
            Get
                Return ResourceManager.GetString("C_ReportTypeManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reptypeid() As String
            Get
                Return ResourceManager.GetString("C_reptypeid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reptypename() As String
            Get
                Return ResourceManager.GetString("C_reptypename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reselect() As String
            Get
                Return ResourceManager.GetString("C_reselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_resetnestpleader() As String
            Get
                Return ResourceManager.GetString("C_resetnestpleader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RespectiveOrg() As String
            Get
                Return ResourceManager.GetString("C_RespectiveOrg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_result() As String
            Get
                Return ResourceManager.GetString("C_result", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ResultOutPut() As String
            Get
                Return ResourceManager.GetString("C_ResultOutPut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ReT() As String
            Get
                Return ResourceManager.GetString("C_ReT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_return() As String
            Get
                Return ResourceManager.GetString("C_return", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_rev() As String
            Get
                Return ResourceManager.GetString("C_rev", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_reversionselect() As String
            Get
                Return ResourceManager.GetString("C_reversionselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_revSMes() As String
            Get
                Return ResourceManager.GetString("C_revSMes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RF() As String
            Get
                Return ResourceManager.GetString("C_RF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_rightClalogo() As String
            Get
                Return ResourceManager.GetString("C_rightClalogo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_rightclavalue() As String
            Get
                Return ResourceManager.GetString("C_rightclavalue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RigOutSL() As String
            Get
                Return ResourceManager.GetString("C_RigOutSL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RldF() As String
            Get
                Return ResourceManager.GetString("C_RldF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RoleAssignment() As String
            Get
                Return ResourceManager.GetString("C_RoleAssignment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_roleautho() As String
            Get
                Return ResourceManager.GetString("C_roleautho", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_RoleManage() As String
            Get
                Return ResourceManager.GetString("C_RoleManage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_run() As String
            Get
                Return ResourceManager.GetString("C_run", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_saandnumpartofmer() As String
            Get
                Return ResourceManager.GetString("C_saandnumpartofmer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_safdiskbackop() As String
            Get
                Return ResourceManager.GetString("C_safdiskbackop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_safdisksaveday() As String
            Get
                Return ResourceManager.GetString("C_safdisksaveday", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_safdisksize() As String
            Get
                Return ResourceManager.GetString("C_safdisksize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_safdiskstorepost() As String
            Get
                Return ResourceManager.GetString("C_safdiskstorepost", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SafeNImp() As String
            Get
                Return ResourceManager.GetString("C_SafeNImp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SafeSetting() As String
            Get
                Return ResourceManager.GetString("C_SafeSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_samepartncoftotal() As String
            Get
                Return ResourceManager.GetString("C_samepartncoftotal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_sapmatertabfilter() As String
            Get
                Return ResourceManager.GetString("C_sapmatertabfilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_sapmatertable() As String
            Get
                Return ResourceManager.GetString("C_sapmatertable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_sapstrutabfiler() As String
            Get
                Return ResourceManager.GetString("C_sapstrutabfiler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_sapstrutable() As String
            Get
                Return ResourceManager.GetString("C_sapstrutable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_Saturday() As String
            Get
                Return ResourceManager.GetString("C_Saturday", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_save() As String
            Get
                Return ResourceManager.GetString("C_save", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_saveanno() As String
            Get
                Return ResourceManager.GetString("C_saveanno", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_saveas() As String
            Get
                Return ResourceManager.GetString("C_saveas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_savecurrstru() As String
            Get
                Return ResourceManager.GetString("C_savecurrstru", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SaveEditCont() As String
            Get
                Return ResourceManager.GetString("C_SaveEditCont", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_saveExcel() As String
            Get
                Return ResourceManager.GetString("C_saveExcel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_savePoli() As String
            Get
                Return ResourceManager.GetString("C_savePoli", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_saveTxt() As String
            Get
                Return ResourceManager.GetString("C_saveTxt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ScFId() As String
            Get
                Return ResourceManager.GetString("C_ScFId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_ScFIdDoc() As String
            Get
                Return ResourceManager.GetString("C_ScFIdDoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_scheperiod() As String
            Get
                Return ResourceManager.GetString("C_scheperiod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_scrapt() As String
            Get
                Return ResourceManager.GetString("C_scrapt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_search() As String
            Get
                Return ResourceManager.GetString("C_search", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SearchById() As String
            Get
                Return ResourceManager.GetString("C_SearchById", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_searchresult() As String
            Get
                Return ResourceManager.GetString("C_searchresult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_searesuexport() As String
            Get
                Return ResourceManager.GetString("C_searesuexport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_select() As String
            Get
                Return ResourceManager.GetString("C_select", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selectall() As String
            Get
                Return ResourceManager.GetString("C_selectall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SelectBackmode() As String
            Get
                Return ResourceManager.GetString("C_SelectBackmode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selectcondi() As String
            Get
                Return ResourceManager.GetString("C_selectcondi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SelectIntegrateType() As String
            Get
                Return ResourceManager.GetString("C_SelectIntegrateType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selectorg() As String
            Get
                Return ResourceManager.GetString("C_selectorg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selectrole() As String
            Get
                Return ResourceManager.GetString("C_selectrole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SelectUse() As String
            Get
                Return ResourceManager.GetString("C_SelectUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SeleImgDoc() As String
            Get
                Return ResourceManager.GetString("C_SeleImgDoc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selemode() As String
            Get
                Return ResourceManager.GetString("C_selemode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selenextwork() As String
            Get
                Return ResourceManager.GetString("C_selenextwork", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SelePart() As String
            Get
                Return ResourceManager.GetString("C_SelePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selereceiver() As String
            Get
                Return ResourceManager.GetString("C_selereceiver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_seleresuimp() As String
            Get
                Return ResourceManager.GetString("C_seleresuimp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_seleresult() As String
            Get
                Return ResourceManager.GetString("C_seleresult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selestaff() As String
            Get
                Return ResourceManager.GetString("C_selestaff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SeleView() As String
            Get
                Return ResourceManager.GetString("C_SeleView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_seleviewobjcla() As String
            Get
                Return ResourceManager.GetString("C_seleviewobjcla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_SeleVirtuPart() As String
            Get
                Return ResourceManager.GetString("C_SeleVirtuPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selprintopop() As String
            Get
                Return ResourceManager.GetString("C_selprintopop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selreptype() As String
            Get
                Return ResourceManager.GetString("C_selreptype", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property C_selsfandadjspl() As String
            Get
                Return ResourceManager.GetString("C_selsfandadjspl", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
