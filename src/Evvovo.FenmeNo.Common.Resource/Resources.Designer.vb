Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Partial Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property C_acceAuthori() As String
            Get
                Return ResourceManager.GetString("C_acceAuthori", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AcceptTask() As String
            Get
                Return ResourceManager.GetString("C_AcceptTask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualendtime() As String
            Get
                Return ResourceManager.GetString("C_actualendtime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualendtimefrom() As String
            Get
                Return ResourceManager.GetString("C_actualendtimefrom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualendtimeto() As String
            Get
                Return ResourceManager.GetString("C_actualendtimeto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualstarttime() As String
            Get
                Return ResourceManager.GetString("C_actualstarttime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualstarttimefrom() As String
            Get
                Return ResourceManager.GetString("C_actualstarttimefrom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actualstarttimeto() As String
            Get
                Return ResourceManager.GetString("C_actualstarttimeto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_actusigntary() As String
            Get
                Return ResourceManager.GetString("C_actusigntary", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_add() As String
            Get
                Return ResourceManager.GetString("C_add", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addAnnex() As String
            Get
                Return ResourceManager.GetString("C_addAnnex", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddDocument() As String
            Get
                Return ResourceManager.GetString("C_AddDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addobject() As String
            Get
                Return ResourceManager.GetString("C_addobject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addordelproselcon() As String
            Get
                Return ResourceManager.GetString("C_addordelproselcon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addorg() As String
            Get
                Return ResourceManager.GetString("C_addorg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddPerson() As String
            Get
                Return ResourceManager.GetString("C_AddPerson", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addreptem() As String
            Get
                Return ResourceManager.GetString("C_addreptem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddSelePartRelImgD() As String
            Get
                Return ResourceManager.GetString("C_AddSelePartRelImgD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddSelePartSub() As String
            Get
                Return ResourceManager.GetString("C_AddSelePartSub", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddSubPart() As String
            Get
                Return ResourceManager.GetString("C_AddSubPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddTableOption() As String
            Get
                Return ResourceManager.GetString("C_AddTableOption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addthetboard() As String
            Get
                Return ResourceManager.GetString("C_addthetboard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_addthetpf() As String
            Get
                Return ResourceManager.GetString("C_addthetpf", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AddTPF() As String
            Get
                Return ResourceManager.GetString("C_AddTPF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_adj() As String
            Get
                Return ResourceManager.GetString("C_adj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AdjuMessReceiver() As String
            Get
                Return ResourceManager.GetString("C_AdjuMessReceiver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AdjuReceiver() As String
            Get
                Return ResourceManager.GetString("C_AdjuReceiver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AdjuStepsLeader() As String
            Get
                Return ResourceManager.GetString("C_AdjuStepsLeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_affdocument() As String
            Get
                Return ResourceManager.GetString("C_affdocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_afftudochasno() As String
            Get
                Return ResourceManager.GetString("C_afftudochasno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_all() As String
            Get
                Return ResourceManager.GetString("C_all", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_alladd() As String
            Get
                Return ResourceManager.GetString("C_alladd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_alldel() As String
            Get
                Return ResourceManager.GetString("C_alldel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_allMes() As String
            Get
                Return ResourceManager.GetString("C_allMes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AllowDeleteSuperFolder() As String
            Get
                Return ResourceManager.GetString("C_AllowDeleteSuperFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AllowDownReferenceDoc() As String
            Get
                Return ResourceManager.GetString("C_AllowDownReferenceDoc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_allowNull() As String
            Get
                Return ResourceManager.GetString("C_allowNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AllowUpdateDifferentType() As String
            Get
                Return ResourceManager.GetString("C_AllowUpdateDifferentType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_allversion() As String
            Get
                Return ResourceManager.GetString("C_allversion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AllVersionMUseS() As String
            Get
                Return ResourceManager.GetString("C_AllVersionMUseS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AllVersionSUseS() As String
            Get
                Return ResourceManager.GetString("C_AllVersionSUseS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_allwfinsabjobj() As String
            Get
                Return ResourceManager.GetString("C_allwfinsabjobj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_alreadyload() As String
            Get
                Return ResourceManager.GetString("C_alreadyload", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AlreadySelePro() As String
            Get
                Return ResourceManager.GetString("C_AlreadySelePro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_alrsignature() As String
            Get
                Return ResourceManager.GetString("C_alrsignature", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_alwfrunstepsele() As String
            Get
                Return ResourceManager.GetString("C_alwfrunstepsele", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_an() As String
            Get
                Return ResourceManager.GetString("C_an", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_and() As String
            Get
                Return ResourceManager.GetString("C_and", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_And1() As String
            Get
                Return ResourceManager.GetString("C_And1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Annex() As String
            Get
                Return ResourceManager.GetString("C_Annex", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AnnexName() As String
            Get
                Return ResourceManager.GetString("C_AnnexName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_annofile() As String
            Get
                Return ResourceManager.GetString("C_annofile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_annotacont() As String
            Get
                Return ResourceManager.GetString("C_annotacont", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_annotaper() As String
            Get
                Return ResourceManager.GetString("C_annotaper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_annotatime() As String
            Get
                Return ResourceManager.GetString("C_annotatime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_annotation() As String
            Get
                Return ResourceManager.GetString("C_annotation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_application() As String
            Get
                Return ResourceManager.GetString("C_application", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_appliobj() As String
            Get
                Return ResourceManager.GetString("C_appliobj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_approach() As String
            Get
                Return ResourceManager.GetString("C_approach", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_approval() As String
            Get
                Return ResourceManager.GetString("C_approval", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_approvalmess() As String
            Get
                Return ResourceManager.GetString("C_approvalmess", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_appServer() As String
            Get
                Return ResourceManager.GetString("C_appServer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_arootoutput() As String
            Get
                Return ResourceManager.GetString("C_arootoutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_arrp() As String
            Get
                Return ResourceManager.GetString("C_arrp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_artiftime() As String
            Get
                Return ResourceManager.GetString("C_artiftime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_asspartid() As String
            Get
                Return ResourceManager.GetString("C_asspartid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_asspartimgid() As String
            Get
                Return ResourceManager.GetString("C_asspartimgid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_asspartname() As String
            Get
                Return ResourceManager.GetString("C_asspartname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AssSubPartCode() As String
            Get
                Return ResourceManager.GetString("C_AssSubPartCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_assSymbol() As String
            Get
                Return ResourceManager.GetString("C_assSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_autholist() As String
            Get
                Return ResourceManager.GetString("C_autholist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_authority() As String
            Get
                Return ResourceManager.GetString("C_authority", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_authorityset() As String
            Get
                Return ResourceManager.GetString("C_authorityset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AuthorizedApprove() As String
            Get
                Return ResourceManager.GetString("C_AuthorizedApprove", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_authoshow() As String
            Get
                Return ResourceManager.GetString("C_authoshow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_authouser() As String
            Get
                Return ResourceManager.GetString("C_authouser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_AutoLBom() As String
            Get
                Return ResourceManager.GetString("C_AutoLBom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_back() As String
            Get
                Return ResourceManager.GetString("C_back", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BackGroundColor() As String
            Get
                Return ResourceManager.GetString("C_BackGroundColor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BackGroundColorSet() As String
            Get
                Return ResourceManager.GetString("C_BackGroundColorSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_backuppol() As String
            Get
                Return ResourceManager.GetString("C_backuppol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_backupset() As String
            Get
                Return ResourceManager.GetString("C_backupset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_baseProperty() As String
            Get
                Return ResourceManager.GetString("C_baseProperty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_baseproset() As String
            Get
                Return ResourceManager.GetString("C_baseproset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_baseSet() As String
            Get
                Return ResourceManager.GetString("C_baseSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_baseunit() As String
            Get
                Return ResourceManager.GetString("C_baseunit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BBomFormation() As String
            Get
                Return ResourceManager.GetString("C_BBomFormation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BeginTime() As String
            Get
                Return ResourceManager.GetString("C_BeginTime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BeR() As String
            Get
                Return ResourceManager.GetString("C_BeR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_beSpecRole() As String
            Get
                Return ResourceManager.GetString("C_beSpecRole", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_blankfield() As String
            Get
                Return ResourceManager.GetString("C_blankfield", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Board() As String
            Get
                Return ResourceManager.GetString("C_Board", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BomFormation() As String
            Get
                Return ResourceManager.GetString("C_BomFormation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BomS() As String
            Get
                Return ResourceManager.GetString("C_BomS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Bottompage() As String
            Get
                Return ResourceManager.GetString("C_Bottompage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BrowseTheSelectedProductOrder() As String
            Get
                Return ResourceManager.GetString("C_BrowseTheSelectedProductOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BrowseTheSelectedProductStructure() As String
            Get
                Return ResourceManager.GetString("C_BrowseTheSelectedProductStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_bulkedit() As String
            Get
                Return ResourceManager.GetString("C_bulkedit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BulkEditCostInfor() As String
            Get
                Return ResourceManager.GetString("C_BulkEditCostInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_BulletinBoard() As String
            Get
                Return ResourceManager.GetString("C_BulletinBoard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_cancel() As String
            Get
                Return ResourceManager.GetString("C_cancel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CancelEditCont() As String
            Get
                Return ResourceManager.GetString("C_CancelEditCont", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_cancelRight() As String
            Get
                Return ResourceManager.GetString("C_cancelRight", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CannotDragAndDropOperationAmongDifferentProductBigClass() As String
            Get
                Return ResourceManager.GetString("C_CannotDragAndDropOperationAmongDifferentProductBigClass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CAPPFile() As String
            Get
                Return ResourceManager.GetString("C_CAPPFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CCrelation() As String
            Get
                Return ResourceManager.GetString("C_CCrelation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CdlFilestore() As String
            Get
                Return ResourceManager.GetString("C_CdlFilestore", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_character() As String
            Get
                Return ResourceManager.GetString("C_character", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_chargeperson() As String
            Get
                Return ResourceManager.GetString("C_chargeperson", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_checkin() As String
            Get
                Return ResourceManager.GetString("C_checkin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_checkout() As String
            Get
                Return ResourceManager.GetString("C_checkout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_checkoutper() As String
            Get
                Return ResourceManager.GetString("C_checkoutper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CheckoutUpd() As String
            Get
                Return ResourceManager.GetString("C_CheckoutUpd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CheckProductUnderProductBigClass() As String
            Get
                Return ResourceManager.GetString("C_CheckProductUnderProductBigClass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Checkpw() As String
            Get
                Return ResourceManager.GetString("C_Checkpw", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CheckS() As String
            Get
                Return ResourceManager.GetString("C_CheckS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_childpartID() As String
            Get
                Return ResourceManager.GetString("C_childpartID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_childpartqua() As String
            Get
                Return ResourceManager.GetString("C_childpartqua", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Chinescharacter() As String
            Get
                Return ResourceManager.GetString("C_Chinescharacter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_choofile() As String
            Get
                Return ResourceManager.GetString("C_choofile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_choose() As String
            Get
                Return ResourceManager.GetString("C_choose", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_chooseall() As String
            Get
                Return ResourceManager.GetString("C_chooseall", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_choosecondi() As String
            Get
                Return ResourceManager.GetString("C_choosecondi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_choosepro() As String
            Get
                Return ResourceManager.GetString("C_choosepro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CkAllFdHighV() As String
            Get
                Return ResourceManager.GetString("C_CkAllFdHighV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CKRsltList() As String
            Get
                Return ResourceManager.GetString("C_CKRsltList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_classifiproset() As String
            Get
                Return ResourceManager.GetString("C_classifiproset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_classify() As String
            Get
                Return ResourceManager.GetString("C_classify", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_classifylogo() As String
            Get
                Return ResourceManager.GetString("C_classifylogo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_classifypro() As String
            Get
                Return ResourceManager.GetString("C_classifypro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_classproperty() As String
            Get
                Return ResourceManager.GetString("C_classproperty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_clear() As String
            Get
                Return ResourceManager.GetString("C_clear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_cleardescri() As String
            Get
                Return ResourceManager.GetString("C_cleardescri", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_clearendtime() As String
            Get
                Return ResourceManager.GetString("C_clearendtime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_clearleader() As String
            Get
                Return ResourceManager.GetString("C_clearleader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_clearnote() As String
            Get
                Return ResourceManager.GetString("C_clearnote", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_clearstarttime() As String
            Get
                Return ResourceManager.GetString("C_clearstarttime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_closcurrwftem() As String
            Get
                Return ResourceManager.GetString("C_closcurrwftem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_close() As String
            Get
                Return ResourceManager.GetString("C_close", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ClosePartInforTip() As String
            Get
                Return ResourceManager.GetString("C_ClosePartInforTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_closewindow() As String
            Get
                Return ResourceManager.GetString("C_closewindow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CmbSeparator() As String
            Get
                Return ResourceManager.GetString("C_CmbSeparator", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Code() As String
            Get
                Return ResourceManager.GetString("C_Code", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CodeAnaly() As String
            Get
                Return ResourceManager.GetString("C_CodeAnaly", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_commes() As String
            Get
                Return ResourceManager.GetString("C_commes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_commesset() As String
            Get
                Return ResourceManager.GetString("C_commesset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_commonbrowser() As String
            Get
                Return ResourceManager.GetString("C_commonbrowser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_compareView() As String
            Get
                Return ResourceManager.GetString("C_compareView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Compevalidate() As String
            Get
                Return ResourceManager.GetString("C_Compevalidate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_complepercent() As String
            Get
                Return ResourceManager.GetString("C_complepercent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_complete() As String
            Get
                Return ResourceManager.GetString("C_complete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CompleteMessReceiver() As String
            Get
                Return ResourceManager.GetString("C_CompleteMessReceiver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CompleteMessReceiverApproach() As String
            Get
                Return ResourceManager.GetString("C_CompleteMessReceiverApproach", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ComponentAccessRight() As String
            Get
                Return ResourceManager.GetString("C_ComponentAccessRight", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ComponentName() As String
            Get
                Return ResourceManager.GetString("C_ComponentName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_compoquant() As String
            Get
                Return ResourceManager.GetString("C_compoquant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_compostuc() As String
            Get
                Return ResourceManager.GetString("C_compostuc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_computer() As String
            Get
                Return ResourceManager.GetString("C_computer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_condidescrip() As String
            Get
                Return ResourceManager.GetString("C_condidescrip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_condition() As String
            Get
                Return ResourceManager.GetString("C_condition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConditionQuery() As String
            Get
                Return ResourceManager.GetString("C_ConditionQuery", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_confdimgrou() As String
            Get
                Return ResourceManager.GetString("C_confdimgrou", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_confidim() As String
            Get
                Return ResourceManager.GetString("C_confidim", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConfigAccount() As String
            Get
                Return ResourceManager.GetString("C_ConfigAccount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConfigCondition() As String
            Get
                Return ResourceManager.GetString("C_ConfigCondition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_configGroup() As String
            Get
                Return ResourceManager.GetString("C_configGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_configpro() As String
            Get
                Return ResourceManager.GetString("C_configpro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_configstatus() As String
            Get
                Return ResourceManager.GetString("C_configstatus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConfigurationStateId() As String
            Get
                Return ResourceManager.GetString("C_ConfigurationStateId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConfigurationStateName() As String
            Get
                Return ResourceManager.GetString("C_ConfigurationStateName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_ConfigVariAcc() As String
            Get
                Return ResourceManager.GetString("C_ConfigVariAcc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_confirm() As String
            Get
                Return ResourceManager.GetString("C_confirm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_contacter() As String
            Get
                Return ResourceManager.GetString("C_contacter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_contentlist() As String
            Get
                Return ResourceManager.GetString("C_contentlist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_continuinput() As String
            Get
                Return ResourceManager.GetString("C_continuinput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_contlistexp() As String
            Get
                Return ResourceManager.GetString("C_contlistexp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_control() As String
            Get
                Return ResourceManager.GetString("C_control", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_conusercho() As String
            Get
                Return ResourceManager.GetString("C_conusercho", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_copy() As String
            Get
                Return ResourceManager.GetString("C_copy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyConfCondi() As String
            Get
                Return ResourceManager.GetString("C_CopyConfCondi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyPart() As String
            Get
                Return ResourceManager.GetString("C_CopyPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyPartId() As String
            Get
                Return ResourceManager.GetString("C_CopyPartId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyProperty() As String
            Get
                Return ResourceManager.GetString("C_CopyProperty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_copyreport() As String
            Get
                Return ResourceManager.GetString("C_copyreport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyStru() As String
            Get
                Return ResourceManager.GetString("C_CopyStru", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyTo() As String
            Get
                Return ResourceManager.GetString("C_CopyTo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CopyToClipboard() As String
            Get
                Return ResourceManager.GetString("C_CopyToClipboard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CorrelativePartStructure() As String
            Get
                Return ResourceManager.GetString("C_CorrelativePartStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_corrimgdoc() As String
            Get
                Return ResourceManager.GetString("C_corrimgdoc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CostAccount() As String
            Get
                Return ResourceManager.GetString("C_CostAccount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CostInfor() As String
            Get
                Return ResourceManager.GetString("C_CostInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_counterLogo() As String
            Get
                Return ResourceManager.GetString("C_counterLogo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_counterPre() As String
            Get
                Return ResourceManager.GetString("C_counterPre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_counterRel() As String
            Get
                Return ResourceManager.GetString("C_counterRel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Counterset() As String
            Get
                Return ResourceManager.GetString("C_Counterset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CounterSetting() As String
            Get
                Return ResourceManager.GetString("C_CounterSetting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_cpdmsametimessdm() As String
            Get
                Return ResourceManager.GetString("C_cpdmsametimessdm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CraftSum() As String
            Get
                Return ResourceManager.GetString("C_CraftSum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreaseTF() As String
            Get
                Return ResourceManager.GetString("C_CreaseTF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_create() As String
            Get
                Return ResourceManager.GetString("C_create", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_createAssociateObject() As String
            Get
                Return ResourceManager.GetString("C_createAssociateObject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreateCraftInfor() As String
            Get
                Return ResourceManager.GetString("C_CreateCraftInfor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_createDate() As String
            Get
                Return ResourceManager.GetString("C_createDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreateDocument() As String
            Get
                Return ResourceManager.GetString("C_CreateDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreateOrder() As String
            Get
                Return ResourceManager.GetString("C_CreateOrder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreateSubPart() As String
            Get
                Return ResourceManager.GetString("C_CreateSubPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_createtem() As String
            Get
                Return ResourceManager.GetString("C_createtem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_createtime() As String
            Get
                Return ResourceManager.GetString("C_createtime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CreatRela() As String
            Get
                Return ResourceManager.GetString("C_CreatRela", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_crossclass() As String
            Get
                Return ResourceManager.GetString("C_crossclass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CrsTFauNOp() As String
            Get
                Return ResourceManager.GetString("C_CrsTFauNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CrsTRF() As String
            Get
                Return ResourceManager.GetString("C_CrsTRF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CsNewR() As String
            Get
                Return ResourceManager.GetString("C_CsNewR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_currappvotask() As String
            Get
                Return ResourceManager.GetString("C_currappvotask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_currDocSet() As String
            Get
                Return ResourceManager.GetString("C_currDocSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CurrentApprovalTask() As String
            Get
                Return ResourceManager.GetString("C_CurrentApprovalTask", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CurrentObject() As String
            Get
                Return ResourceManager.GetString("C_CurrentObject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CurrPart() As String
            Get
                Return ResourceManager.GetString("C_CurrPart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_CurrStatus() As String
            Get
                Return ResourceManager.GetString("C_CurrStatus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_currsteppro() As String
            Get
                Return ResourceManager.GetString("C_currsteppro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_currtemnewstep() As String
            Get
                Return ResourceManager.GetString("C_currtemnewstep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Cut() As String
            Get
                Return ResourceManager.GetString("C_Cut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_Cycle() As String
            Get
                Return ResourceManager.GetString("C_Cycle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_daihaofea() As String
            Get
                Return ResourceManager.GetString("C_daihaofea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_DataDirSele() As String
            Get
                Return ResourceManager.GetString("C_DataDirSele", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_DataImport() As String
            Get
                Return ResourceManager.GetString("C_DataImport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_datamenutree() As String
            Get
                Return ResourceManager.GetString("C_datamenutree", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_dataServer() As String
            Get
                Return ResourceManager.GetString("C_dataServer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_datatype() As String
            Get
                Return ResourceManager.GetString("C_datatype", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_date() As String
            Get
                Return ResourceManager.GetString("C_date", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_datetype() As String
            Get
                Return ResourceManager.GetString("C_datetype", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_day() As String
            Get
                Return ResourceManager.GetString("C_day", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_dayMes() As String
            Get
                Return ResourceManager.GetString("C_dayMes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_dayTip() As String
            Get
                Return ResourceManager.GetString("C_dayTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_dbStored() As String
            Get
                Return ResourceManager.GetString("C_dbStored", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_DdSlct() As String
            Get
                Return ResourceManager.GetString("C_DdSlct", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_default() As String
            Get
                Return ResourceManager.GetString("C_default", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_DefaultCategories() As String
            Get
                Return ResourceManager.GetString("C_DefaultCategories", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
