Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized string similar to selcted sum condition.
        '''</summary>
        Friend ReadOnly Property C_selsumcond() As String
            Get
                Return ResourceManager.GetString("C_selsumcond", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to send.
        '''</summary>
        Friend ReadOnly Property C_send() As String
            Get
                Return ResourceManager.GetString("C_send", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 添加源文件.
        '''</summary>
        Friend ReadOnly Property C_sendCdlFile() As String
            Get
                Return ResourceManager.GetString("C_sendCdlFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to send to.
        '''</summary>
        Friend ReadOnly Property C_sendS() As String
            Get
                Return ResourceManager.GetString("C_sendS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to sending time.
        '''</summary>
        Friend ReadOnly Property C_sendtime() As String
            Get
                Return ResourceManager.GetString("C_sendtime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Senior.
        '''</summary>
        Friend ReadOnly Property C_Senior() As String
            Get
                Return ResourceManager.GetString("C_Senior", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to serial number.
        '''</summary>
        Friend ReadOnly Property C_serialNumber() As String
            Get
                Return ResourceManager.GetString("C_serialNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to service name.
        '''</summary>
        Friend ReadOnly Property C_servicename() As String
            Get
                Return ResourceManager.GetString("C_servicename", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to set.
        '''</summary>
        Friend ReadOnly Property C_Set() As String
            Get
                Return ResourceManager.GetString("C_Set", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to setting security level.
        '''</summary>
        Friend ReadOnly Property C_setSecurLevel() As String
            Get
                Return ResourceManager.GetString("C_setSecurLevel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Conflict partType operation setting, please press &quot;Yes&quot; to reset partType.
        '''</summary>
        Friend ReadOnly Property C_SettingForPartTypediffer() As String
            Get
                Return ResourceManager.GetString("C_SettingForPartTypediffer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to set view content type.
        '''</summary>
        Friend ReadOnly Property C_setViewCPer() As String
            Get
                Return ResourceManager.GetString("C_setViewCPer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Several associated structures can be selected at the same time!.
        '''</summary>
        Friend ReadOnly Property C_severalasso() As String
            Get
                Return ResourceManager.GetString("C_severalasso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to When opening the solidworks, modifications can be made using a part&apos;s self-serving pah.
        '''</summary>
        Friend ReadOnly Property C_SFName() As String
            Get
                Return ResourceManager.GetString("C_SFName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Small.
        '''</summary>
        Friend ReadOnly Property C_SHighVersion() As String
            Get
                Return ResourceManager.GetString("C_SHighVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to history.
        '''</summary>
        Friend ReadOnly Property C_SHistory() As String
            Get
                Return ResourceManager.GetString("C_SHistory", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to show.
        '''</summary>
        Friend ReadOnly Property C_show() As String
            Get
                Return ResourceManager.GetString("C_show", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to show all.
        '''</summary>
        Friend ReadOnly Property C_showall() As String
            Get
                Return ResourceManager.GetString("C_showall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to sigh.
        '''</summary>
        Friend ReadOnly Property C_sigh() As String
            Get
                Return ResourceManager.GetString("C_sigh", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature.
        '''</summary>
        Friend ReadOnly Property C_signature() As String
            Get
                Return ResourceManager.GetString("C_signature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature failures!.
        '''</summary>
        Friend ReadOnly Property C_SignatureErr() As String
            Get
                Return ResourceManager.GetString("C_SignatureErr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature steps.
        '''</summary>
        Friend ReadOnly Property C_signaturestep() As String
            Get
                Return ResourceManager.GetString("C_signaturestep", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature Personnel.
        '''</summary>
        Friend ReadOnly Property C_signperid() As String
            Get
                Return ResourceManager.GetString("C_signperid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature situation.
        '''</summary>
        Friend ReadOnly Property C_signsitua() As String
            Get
                Return ResourceManager.GetString("C_signsitua", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to signature time.
        '''</summary>
        Friend ReadOnly Property C_signtime() As String
            Get
                Return ResourceManager.GetString("C_signtime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to similar.
        '''</summary>
        Friend ReadOnly Property C_similar() As String
            Get
                Return ResourceManager.GetString("C_similar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to similar file creation.
        '''</summary>
        Friend ReadOnly Property C_SimilarCreation() As String
            Get
                Return ResourceManager.GetString("C_SimilarCreation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to single layer.
        '''</summary>
        Friend ReadOnly Property C_singlelay() As String
            Get
                Return ResourceManager.GetString("C_singlelay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to please choose export process!.
        '''</summary>
        Friend ReadOnly Property C_SlctExpPro() As String
            Get
                Return ResourceManager.GetString("C_SlctExpPro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select the FTP site to connect.
        '''</summary>
        Friend ReadOnly Property C_SlctFs() As String
            Get
                Return ResourceManager.GetString("C_SlctFs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select a specific product for CDL switching.
        '''</summary>
        Friend ReadOnly Property C_SlctSpcPjt() As String
            Get
                Return ResourceManager.GetString("C_SlctSpcPjt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select storage directory!.
        '''</summary>
        Friend ReadOnly Property C_SlctStgD() As String
            Get
                Return ResourceManager.GetString("C_SlctStgD", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select task type!.
        '''</summary>
        Friend ReadOnly Property C_SlctTType() As String
            Get
                Return ResourceManager.GetString("C_SlctTType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Failure in loading, contact administrator.
        '''</summary>
        Friend ReadOnly Property C_SLoadFault() As String
            Get
                Return ResourceManager.GetString("C_SLoadFault", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to select export object.
        '''</summary>
        Friend ReadOnly Property C_SltExportobj() As String
            Get
                Return ResourceManager.GetString("C_SltExportobj", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select subpart reason for failure!.
        '''</summary>
        Friend ReadOnly Property C_SltSFauRsn() As String
            Get
                Return ResourceManager.GetString("C_SltSFauRsn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 行的子零件不存在，不能导入.
        '''</summary>
        Friend ReadOnly Property C_SNullNOp() As String
            Get
                Return ResourceManager.GetString("C_SNullNOp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Computer name.
        '''</summary>
        Friend ReadOnly Property C_softName() As String
            Get
                Return ResourceManager.GetString("C_softName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Software start path.
        '''</summary>
        Friend ReadOnly Property C_softStartPath() As String
            Get
                Return ResourceManager.GetString("C_softStartPath", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Software startup settings.
        '''</summary>
        Friend ReadOnly Property C_softStartSet() As String
            Get
                Return ResourceManager.GetString("C_softStartSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sort Field.
        '''</summary>
        Friend ReadOnly Property C_sortfield() As String
            Get
                Return ResourceManager.GetString("C_sortfield", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sort Property.
        '''</summary>
        Friend ReadOnly Property C_SortProperty() As String
            Get
                Return ResourceManager.GetString("C_SortProperty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sotc define.
        '''</summary>
        Friend ReadOnly Property C_sotcdefine() As String
            Get
                Return ResourceManager.GetString("C_sotcdefine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Company name.
        '''</summary>
        Friend ReadOnly Property C_sotcname() As String
            Get
                Return ResourceManager.GetString("C_sotcname", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to source.
        '''</summary>
        Friend ReadOnly Property C_sou() As String
            Get
                Return ResourceManager.GetString("C_sou", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to sound condition.
        '''</summary>
        Friend ReadOnly Property C_soundTip() As String
            Get
                Return ResourceManager.GetString("C_soundTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to source file.
        '''</summary>
        Friend ReadOnly Property C_sourcefile() As String
            Get
                Return ResourceManager.GetString("C_sourcefile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subPart code.
        '''</summary>
        Friend ReadOnly Property C_SPartID() As String
            Get
                Return ResourceManager.GetString("C_SPartID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to special layer.
        '''</summary>
        Friend ReadOnly Property C_SpcLLg() As String
            Get
                Return ResourceManager.GetString("C_SpcLLg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Special setting.
        '''</summary>
        Friend ReadOnly Property C_SpcSet() As String
            Get
                Return ResourceManager.GetString("C_SpcSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to specific configuration.
        '''</summary>
        Friend ReadOnly Property C_SpecConfig() As String
            Get
                Return ResourceManager.GetString("C_SpecConfig", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to the specific document class is not set, please set the document class in Configuration management - Specific document class management.
        '''</summary>
        Friend ReadOnly Property C_SpecificDwgClass() As String
            Get
                Return ResourceManager.GetString("C_SpecificDwgClass", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to special layer.
        '''</summary>
        Friend ReadOnly Property C_speclay() As String
            Get
                Return ResourceManager.GetString("C_speclay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to State.
        '''</summary>
        Friend ReadOnly Property C_SStatus() As String
            Get
                Return ResourceManager.GetString("C_SStatus", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to open.
        '''</summary>
        Friend ReadOnly Property C_start() As String
            Get
                Return ResourceManager.GetString("C_start", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Start import.
        '''</summary>
        Friend ReadOnly Property C_StartImp() As String
            Get
                Return ResourceManager.GetString("C_StartImp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to start time.
        '''</summary>
        Friend ReadOnly Property C_StartTime() As String
            Get
                Return ResourceManager.GetString("C_StartTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to state transition.
        '''</summary>
        Friend ReadOnly Property C_statetrans() As String
            Get
                Return ResourceManager.GetString("C_statetrans", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to status.
        '''</summary>
        Friend ReadOnly Property C_status() As String
            Get
                Return ResourceManager.GetString("C_status", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to status transitions.
        '''</summary>
        Friend ReadOnly Property C_statustranas() As String
            Get
                Return ResourceManager.GetString("C_statustranas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_step() As String
            Get
                Return ResourceManager.GetString("C_step", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Process Initiator Organization.
        '''</summary>
        Friend ReadOnly Property C_stepleaderorg() As String
            Get
                Return ResourceManager.GetString("C_stepleaderorg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Initiator Organization Code.
        '''</summary>
        Friend ReadOnly Property C_stepleaderorgorid() As String
            Get
                Return ResourceManager.GetString("C_stepleaderorgorid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Process Initiator Upper Organization.
        '''</summary>
        Friend ReadOnly Property C_stepleaderororg() As String
            Get
                Return ResourceManager.GetString("C_stepleaderororg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to step process.
        '''</summary>
        Friend ReadOnly Property C_steppro() As String
            Get
                Return ResourceManager.GetString("C_steppro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to step select.
        '''</summary>
        Friend ReadOnly Property C_stepselect() As String
            Get
                Return ResourceManager.GetString("C_stepselect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Steps Id.
        '''</summary>
        Friend ReadOnly Property C_StepsId() As String
            Get
                Return ResourceManager.GetString("C_StepsId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to step status.
        '''</summary>
        Friend ReadOnly Property C_stepstatus() As String
            Get
                Return ResourceManager.GetString("C_stepstatus", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to stop.
        '''</summary>
        Friend ReadOnly Property C_stop() As String
            Get
                Return ResourceManager.GetString("C_stop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Stock Mode.
        '''</summary>
        Friend ReadOnly Property C_StorageMode() As String
            Get
                Return ResourceManager.GetString("C_StorageMode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to storage setting.
        '''</summary>
        Friend ReadOnly Property C_storageset() As String
            Get
                Return ResourceManager.GetString("C_storageset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to store data directory.
        '''</summary>
        Friend ReadOnly Property C_stordatadir() As String
            Get
                Return ResourceManager.GetString("C_stordatadir", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to strategy operation integration.
        '''</summary>
        Friend ReadOnly Property C_straterpinteg() As String
            Get
                Return ResourceManager.GetString("C_straterpinteg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to strategy disaster backup.
        '''</summary>
        Friend ReadOnly Property C_stratsafedisk() As String
            Get
                Return ResourceManager.GetString("C_stratsafedisk", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Failure to select the structure name.
        '''</summary>
        Friend ReadOnly Property C_StruCheck() As String
            Get
                Return ResourceManager.GetString("C_StruCheck", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to structure.
        '''</summary>
        Friend ReadOnly Property C_Structure() As String
            Get
                Return ResourceManager.GetString("C_Structure", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Structure selection.
        '''</summary>
        Friend ReadOnly Property C_StructureSelect() As String
            Get
                Return ResourceManager.GetString("C_StructureSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tucao view.
        '''</summary>
        Friend ReadOnly Property C_strucview() As String
            Get
                Return ResourceManager.GetString("C_strucview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Update structure description.
        '''</summary>
        Friend ReadOnly Property C_StruProUpd() As String
            Get
                Return ResourceManager.GetString("C_StruProUpd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to stsafdiskback.
        '''</summary>
        Friend ReadOnly Property C_stsafdiskback() As String
            Get
                Return ResourceManager.GetString("C_stsafdiskback", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subcontract work.
        '''</summary>
        Friend ReadOnly Property C_subcontractwork() As String
            Get
                Return ResourceManager.GetString("C_subcontractwork", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to apply edit mode.
        '''</summary>
        Friend ReadOnly Property C_submit() As String
            Get
                Return ResourceManager.GetString("C_submit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to apply edit primary key.
        '''</summary>
        Friend ReadOnly Property C_submitEdit() As String
            Get
                Return ResourceManager.GetString("C_submitEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Submit PDM.
        '''</summary>
        Friend ReadOnly Property C_SubmitPDM() As String
            Get
                Return ResourceManager.GetString("C_SubmitPDM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to edit the primary key cancellation.
        '''</summary>
        Friend ReadOnly Property C_submitUnEdit() As String
            Get
                Return ResourceManager.GetString("C_submitUnEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subordinate document.
        '''</summary>
        Friend ReadOnly Property C_SubordinateDoc() As String
            Get
                Return ResourceManager.GetString("C_SubordinateDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Subordinate document view mode selection.
        '''</summary>
        Friend ReadOnly Property C_SubordinateDocViewWaySelect() As String
            Get
                Return ResourceManager.GetString("C_SubordinateDocViewWaySelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subordinate drawing documents.
        '''</summary>
        Friend ReadOnly Property C_SubordinateDrawdoc() As String
            Get
                Return ResourceManager.GetString("C_SubordinateDrawdoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Subordinate Organization.
        '''</summary>
        Friend ReadOnly Property C_SubordinateOrg() As String
            Get
                Return ResourceManager.GetString("C_SubordinateOrg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subordinate roles.
        '''</summary>
        Friend ReadOnly Property C_SubordinateRole() As String
            Get
                Return ResourceManager.GetString("C_SubordinateRole", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sub-Product Sort Field Settings.
        '''</summary>
        Friend ReadOnly Property C_SubPartShowSortSet() As String
            Get
                Return ResourceManager.GetString("C_SubPartShowSortSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to successful退出.
        '''</summary>
        Friend ReadOnly Property C_succexit() As String
            Get
                Return ResourceManager.GetString("C_succexit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to created successfully, do you need to create another?.
        '''</summary>
        Friend ReadOnly Property C_succwhether() As String
            Get
                Return ResourceManager.GetString("C_succwhether", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to sum condition can not use!.
        '''</summary>
        Friend ReadOnly Property C_sumcondnotuse() As String
            Get
                Return ResourceManager.GetString("C_sumcondnotuse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Production documentation.
        '''</summary>
        Friend ReadOnly Property C_SumCraftFile() As String
            Get
                Return ResourceManager.GetString("C_SumCraftFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to abstract condition.
        '''</summary>
        Friend ReadOnly Property C_summarycon() As String
            Get
                Return ResourceManager.GetString("C_summarycon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Summary type.
        '''</summary>
        Friend ReadOnly Property C_summarytype() As String
            Get
                Return ResourceManager.GetString("C_summarytype", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sunday.
        '''</summary>
        Friend ReadOnly Property C_Sunday() As String
            Get
                Return ResourceManager.GetString("C_Sunday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to per layer.
        '''</summary>
        Friend ReadOnly Property C_superposition() As String
            Get
                Return ResourceManager.GetString("C_superposition", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system class.
        '''</summary>
        Friend ReadOnly Property C_sysClass() As String
            Get
                Return ResourceManager.GetString("C_sysClass", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system default interface.
        '''</summary>
        Friend ReadOnly Property C_sysdefauinter() As String
            Get
                Return ResourceManager.GetString("C_sysdefauinter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system document selection.
        '''</summary>
        Friend ReadOnly Property C_SysDocSele() As String
            Get
                Return ResourceManager.GetString("C_SysDocSele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system information.
        '''</summary>
        Friend ReadOnly Property C_sysinfor() As String
            Get
                Return ResourceManager.GetString("C_sysinfor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system log.
        '''</summary>
        Friend ReadOnly Property C_sysLog() As String
            Get
                Return ResourceManager.GetString("C_sysLog", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system main menu.
        '''</summary>
        Friend ReadOnly Property C_sysMainMenu() As String
            Get
                Return ResourceManager.GetString("C_sysMainMenu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system message.
        '''</summary>
        Friend ReadOnly Property C_sysMessage() As String
            Get
                Return ResourceManager.GetString("C_sysMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system name.
        '''</summary>
        Friend ReadOnly Property C_sysName() As String
            Get
                Return ResourceManager.GetString("C_sysName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Save Failure.
        '''</summary>
        Friend ReadOnly Property C_SysSaveFau() As String
            Get
                Return ResourceManager.GetString("C_SysSaveFau", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system submenu.
        '''</summary>
        Friend ReadOnly Property C_sysSubMenu() As String
            Get
                Return ResourceManager.GetString("C_sysSubMenu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to system.
        '''</summary>
        Friend ReadOnly Property C_System() As String
            Get
                Return ResourceManager.GetString("C_System", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Id.
        '''</summary>
        Friend ReadOnly Property C_SysTId() As String
            Get
                Return ResourceManager.GetString("C_SysTId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Planning Tree Name.
        '''</summary>
        Friend ReadOnly Property C_SysTNm() As String
            Get
                Return ResourceManager.GetString("C_SysTNm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Planning Tree Type.
        '''</summary>
        Friend ReadOnly Property C_SysTType() As String
            Get
                Return ResourceManager.GetString("C_SysTType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to table name.
        '''</summary>
        Friend ReadOnly Property C_tablename() As String
            Get
                Return ResourceManager.GetString("C_tablename", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to task.
        '''</summary>
        Friend ReadOnly Property C_task() As String
            Get
                Return ResourceManager.GetString("C_task", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to task completion percentage.
        '''</summary>
        Friend ReadOnly Property C_taskcompercent() As String
            Get
                Return ResourceManager.GetString("C_taskcompercent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to task definition.
        '''</summary>
        Friend ReadOnly Property C_taskDef() As String
            Get
                Return ResourceManager.GetString("C_taskDef", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Task Id.
        '''</summary>
        Friend ReadOnly Property C_TaskId() As String
            Get
                Return ResourceManager.GetString("C_TaskId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Mission Management.
        '''</summary>
        Friend ReadOnly Property C_TaskMs() As String
            Get
                Return ResourceManager.GetString("C_TaskMs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name of task.
        '''</summary>
        Friend ReadOnly Property C_TaskName() As String
            Get
                Return ResourceManager.GetString("C_TaskName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to mission attribute.
        '''</summary>
        Friend ReadOnly Property C_taskproperty() As String
            Get
                Return ResourceManager.GetString("C_taskproperty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to BOM.
        '''</summary>
        Friend ReadOnly Property C_TBom() As String
            Get
                Return ResourceManager.GetString("C_TBom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to td data.
        '''</summary>
        Friend ReadOnly Property C_tdData() As String
            Get
                Return ResourceManager.GetString("C_tdData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to technical route.
        '''</summary>
        Friend ReadOnly Property C_techroute() As String
            Get
                Return ResourceManager.GetString("C_techroute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to template permission.
        '''</summary>
        Friend ReadOnly Property C_temauthri() As String
            Get
                Return ResourceManager.GetString("C_temauthri", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to template.
        '''</summary>
        Friend ReadOnly Property C_template() As String
            Get
                Return ResourceManager.GetString("C_template", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Template Id.
        '''</summary>
        Friend ReadOnly Property C_templateID() As String
            Get
                Return ResourceManager.GetString("C_templateID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Template Management.
        '''</summary>
        Friend ReadOnly Property C_TemplateManage() As String
            Get
                Return ResourceManager.GetString("C_TemplateManage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to template name.
        '''</summary>
        Friend ReadOnly Property C_templatename() As String
            Get
                Return ResourceManager.GetString("C_templatename", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Template Selection.
        '''</summary>
        Friend ReadOnly Property C_TemplateSelect() As String
            Get
                Return ResourceManager.GetString("C_TemplateSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to template file.
        '''</summary>
        Friend ReadOnly Property C_templFile() As String
            Get
                Return ResourceManager.GetString("C_templFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to template property.
        '''</summary>
        Friend ReadOnly Property C_temproperty() As String
            Get
                Return ResourceManager.GetString("C_temproperty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ten day.
        '''</summary>
        Friend ReadOnly Property C_tenDay() As String
            Get
                Return ResourceManager.GetString("C_tenDay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to textract.
        '''</summary>
        Friend ReadOnly Property C_textract() As String
            Get
                Return ResourceManager.GetString("C_textract", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The operation will delete the configuration state and the result. If you want to continue, press OK.
        '''</summary>
        Friend ReadOnly Property C_TheOperationWillDelConfigurationStateAndTheResultIfContinue() As String
            Get
                Return ResourceManager.GetString("C_TheOperationWillDelConfigurationStateAndTheResultIfContinue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The product has no associated order!.
        '''</summary>
        Friend ReadOnly Property C_TheProductNoRelatedOrder() As String
            Get
                Return ResourceManager.GetString("C_TheProductNoRelatedOrder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There are many of the same!.
        '''</summary>
        Friend ReadOnly Property C_thesamenum() As String
            Get
                Return ResourceManager.GetString("C_thesamenum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to third party viewer.
        '''</summary>
        Friend ReadOnly Property C_thirdbrowser() As String
            Get
                Return ResourceManager.GetString("C_thirdbrowser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_evvovo() As String
            Get
                Return ResourceManager.GetString("C_evvovo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to three day.
        '''</summary>
        Friend ReadOnly Property C_threeDay() As String
            Get
                Return ResourceManager.GetString("C_threeDay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to threeview set.
        '''</summary>
        Friend ReadOnly Property C_thrviewset() As String
            Get
                Return ResourceManager.GetString("C_thrviewset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Thursday.
        '''</summary>
        Friend ReadOnly Property C_Thursday() As String
            Get
                Return ResourceManager.GetString("C_Thursday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to subtree code.
        '''</summary>
        Friend ReadOnly Property C_TId() As String
            Get
                Return ResourceManager.GetString("C_TId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tip double clipath.
        '''</summary>
        Friend ReadOnly Property C_tipDouClipath() As String
            Get
                Return ResourceManager.GetString("C_tipDouClipath", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to to increase to make system takes effect attach of immediately.
        '''</summary>
        Friend ReadOnly Property C_tipsyseffatbecon() As String
            Get
                Return ResourceManager.GetString("C_tipsyseffatbecon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to title bar projector.
        '''</summary>
        Friend ReadOnly Property C_titlebarpro() As String
            Get
                Return ResourceManager.GetString("C_titlebarpro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to titleExtract.
        '''</summary>
        Friend ReadOnly Property C_titleExtract() As String
            Get
                Return ResourceManager.GetString("C_titleExtract", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TB.
        '''</summary>
        Friend ReadOnly Property C_TLR() As String
            Get
                Return ResourceManager.GetString("C_TLR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to task management.
        '''</summary>
        Friend ReadOnly Property C_tmanage() As String
            Get
                Return ResourceManager.GetString("C_tmanage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to type name.
        '''</summary>
        Friend ReadOnly Property C_TName() As String
            Get
                Return ResourceManager.GetString("C_TName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to under selection containing file type name node is empty.
        '''</summary>
        Friend ReadOnly Property C_TNmNullNOp() As String
            Get
                Return ResourceManager.GetString("C_TNmNullNOp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property C_to() As String
            Get
                Return ResourceManager.GetString("C_to", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to to classification.
        '''</summary>
        Friend ReadOnly Property C_ToClassification() As String
            Get
                Return ResourceManager.GetString("C_ToClassification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to move to the top.
        '''</summary>
        Friend ReadOnly Property C_topmove() As String
            Get
                Return ResourceManager.GetString("C_topmove", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to total.
        '''</summary>
        Friend ReadOnly Property C_total() As String
            Get
                Return ResourceManager.GetString("C_total", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TP zhu.
        '''</summary>
        Friend ReadOnly Property C_TPzhu() As String
            Get
                Return ResourceManager.GetString("C_TPzhu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to transferred.
        '''</summary>
        Friend ReadOnly Property C_transferred() As String
            Get
                Return ResourceManager.GetString("C_transferred", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to transmit.
        '''</summary>
        Friend ReadOnly Property C_transmit() As String
            Get
                Return ResourceManager.GetString("C_transmit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TR.
        '''</summary>
        Friend ReadOnly Property C_TRs() As String
            Get
                Return ResourceManager.GetString("C_TRs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to failure to submit.
        '''</summary>
        Friend ReadOnly Property C_TRsFau() As String
            Get
                Return ResourceManager.GetString("C_TRsFau", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type under selection containing style name node is empty.
        '''</summary>
        Friend ReadOnly Property C_TStyleNullNOp() As String
            Get
                Return ResourceManager.GetString("C_TStyleNullNOp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TSubmit.
        '''</summary>
        Friend ReadOnly Property C_TSubmit() As String
            Get
                Return ResourceManager.GetString("C_TSubmit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tu document.
        '''</summary>
        Friend ReadOnly Property C_tuDoc() As String
            Get
                Return ResourceManager.GetString("C_tuDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tuesday.
        '''</summary>
        Friend ReadOnly Property C_Tuesday() As String
            Get
                Return ResourceManager.GetString("C_Tuesday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tu projects.
        '''</summary>
        Friend ReadOnly Property C_tupro() As String
            Get
                Return ResourceManager.GetString("C_tupro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tusage.
        '''</summary>
        Friend ReadOnly Property C_tusage() As String
            Get
                Return ResourceManager.GetString("C_tusage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tu used list.
        '''</summary>
        Friend ReadOnly Property C_TUsedList() As String
            Get
                Return ResourceManager.GetString("C_TUsedList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tu template.
        '''</summary>
        Friend ReadOnly Property C_tuTemplate() As String
            Get
                Return ResourceManager.GetString("C_tuTemplate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tu type.
        '''</summary>
        Friend ReadOnly Property C_tuType() As String
            Get
                Return ResourceManager.GetString("C_tuType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TW zhu.
        '''</summary>
        Friend ReadOnly Property C_TwPzhu() As String
            Get
                Return ResourceManager.GetString("C_TwPzhu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to txtannta document.
        '''</summary>
        Friend ReadOnly Property C_txtannta() As String
            Get
                Return ResourceManager.GetString("C_txtannta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to type.
        '''</summary>
        Friend ReadOnly Property C_type() As String
            Get
                Return ResourceManager.GetString("C_type", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to type/LOGO.
        '''</summary>
        Friend ReadOnly Property C_typeLogo() As String
            Get
                Return ResourceManager.GetString("C_typeLogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to type name.
        '''</summary>
        Friend ReadOnly Property C_typename() As String
            Get
                Return ResourceManager.GetString("C_typename", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Viewing type.
        '''</summary>
        Friend ReadOnly Property C_typeShow() As String
            Get
                Return ResourceManager.GetString("C_typeShow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to U8ERP.
        '''</summary>
        Friend ReadOnly Property C_U8ERP() As String
            Get
                Return ResourceManager.GetString("C_U8ERP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid operation under product large class node is not supported in the enterprise model tool.
        '''</summary>
        Friend ReadOnly Property C_UnderProductBigClassNotSupportTheOperationPInCompanyModelingTool() As String
            Get
                Return ResourceManager.GetString("C_UnderProductBigClassNotSupportTheOperationPInCompanyModelingTool", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Under-Product Catalog.
        '''</summary>
        Friend ReadOnly Property C_UnderProductList() As String
            Get
                Return ResourceManager.GetString("C_UnderProductList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to undo.
        '''</summary>
        Friend ReadOnly Property C_undo() As String
            Get
                Return ResourceManager.GetString("C_undo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to unFreeze.
        '''</summary>
        Friend ReadOnly Property C_unFreeze() As String
            Get
                Return ResourceManager.GetString("C_unFreeze", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to uninstall.
        '''</summary>
        Friend ReadOnly Property C_uninstall() As String
            Get
                Return ResourceManager.GetString("C_uninstall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to union.
        '''</summary>
        Friend ReadOnly Property C_union() As String
            Get
                Return ResourceManager.GetString("C_union", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to selected.
        '''</summary>
        Friend ReadOnly Property C_uniset() As String
            Get
                Return ResourceManager.GetString("C_uniset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to univers Internet.
        '''</summary>
        Friend ReadOnly Property C_univerInter() As String
            Get
                Return ResourceManager.GetString("C_univerInter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UnLock.
        '''</summary>
        Friend ReadOnly Property C_UnLock() As String
            Get
                Return ResourceManager.GetString("C_UnLock", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to unlocked components.
        '''</summary>
        Friend ReadOnly Property C_UnLockCurrPart() As String
            Get
                Return ResourceManager.GetString("C_UnLockCurrPart", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to unsubmit the primary key for editing.
        '''</summary>
        Friend ReadOnly Property C_unsubmitEdit() As String
            Get
                Return ResourceManager.GetString("C_unsubmitEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UpDate.
        '''</summary>
        Friend ReadOnly Property C_update() As String
            Get
                Return ResourceManager.GetString("C_update", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to update completed.
        '''</summary>
        Friend ReadOnly Property C_updcompercent() As String
            Get
                Return ResourceManager.GetString("C_updcompercent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to update the report template.
        '''</summary>
        Friend ReadOnly Property C_updreptem() As String
            Get
                Return ResourceManager.GetString("C_updreptem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Update structure description.
        '''</summary>
        Friend ReadOnly Property C_UpdStruDescrip() As String
            Get
                Return ResourceManager.GetString("C_UpdStruDescrip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to update task.
        '''</summary>
        Friend ReadOnly Property C_updtask() As String
            Get
                Return ResourceManager.GetString("C_updtask", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to upgradecheckout.
        '''</summary>
        Friend ReadOnly Property C_upgradecheckout() As String
            Get
                Return ResourceManager.GetString("C_upgradecheckout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to upload.
        '''</summary>
        Friend ReadOnly Property C_upload() As String
            Get
                Return ResourceManager.GetString("C_upload", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to usedefsumcon.
        '''</summary>
        Friend ReadOnly Property C_usedefsumcon() As String
            Get
                Return ResourceManager.GetString("C_usedefsumcon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UsedWork.
        '''</summary>
        Friend ReadOnly Property C_UsedWork() As String
            Get
                Return ResourceManager.GetString("C_UsedWork", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to user.
        '''</summary>
        Friend ReadOnly Property C_user() As String
            Get
                Return ResourceManager.GetString("C_user", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to User Management.
        '''</summary>
        Friend ReadOnly Property C_UserManage() As String
            Get
                Return ResourceManager.GetString("C_UserManage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to user manger.
        '''</summary>
        Friend ReadOnly Property C_userManger() As String
            Get
                Return ResourceManager.GetString("C_userManger", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to user name.
        '''</summary>
        Friend ReadOnly Property C_username() As String
            Get
                Return ResourceManager.GetString("C_username", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to usesitu.
        '''</summary>
        Friend ReadOnly Property C_usesitu() As String
            Get
                Return ResourceManager.GetString("C_usesitu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to use static.
        '''</summary>
        Friend ReadOnly Property C_UseStatic() As String
            Get
                Return ResourceManager.GetString("C_UseStatic", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UseTemCustomRollback.
        '''</summary>
        Friend ReadOnly Property C_UseTemCustomRollback() As String
            Get
                Return ResourceManager.GetString("C_UseTemCustomRollback", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to validate.
        '''</summary>
        Friend ReadOnly Property C_validate() As String
            Get
                Return ResourceManager.GetString("C_validate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to value.
        '''</summary>
        Friend ReadOnly Property C_value() As String
            Get
                Return ResourceManager.GetString("C_value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to VariConfig.
        '''</summary>
        Friend ReadOnly Property C_VariConfig() As String
            Get
                Return ResourceManager.GetString("C_VariConfig", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to version comparison.
        '''</summary>
        Friend ReadOnly Property C_versioncomp() As String
            Get
                Return ResourceManager.GetString("C_versioncomp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to version show.
        '''</summary>
        Friend ReadOnly Property C_versionshow() As String
            Get
                Return ResourceManager.GetString("C_versionshow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view.
        '''</summary>
        Friend ReadOnly Property C_view() As String
            Get
                Return ResourceManager.GetString("C_view", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the authority.
        '''</summary>
        Friend ReadOnly Property C_viewAccpermi() As String
            Get
                Return ResourceManager.GetString("C_viewAccpermi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view all.
        '''</summary>
        Friend ReadOnly Property C_viewall() As String
            Get
                Return ResourceManager.GetString("C_viewall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view all workflow instances.
        '''</summary>
        Friend ReadOnly Property C_viewallwfins() As String
            Get
                Return ResourceManager.GetString("C_viewallwfins", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view all work flow templates.
        '''</summary>
        Friend ReadOnly Property C_viewallwftem() As String
            Get
                Return ResourceManager.GetString("C_viewallwftem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view all workflow.
        '''</summary>
        Friend ReadOnly Property C_viewallworkflow() As String
            Get
                Return ResourceManager.GetString("C_viewallworkflow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view by annotation directory.
        '''</summary>
        Friend ReadOnly Property C_viewanntatext() As String
            Get
                Return ResourceManager.GetString("C_viewanntatext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View Class.
        '''</summary>
        Friend ReadOnly Property C_viewClass() As String
            Get
                Return ResourceManager.GetString("C_viewClass", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view comments.
        '''</summary>
        Friend ReadOnly Property C_ViewComments() As String
            Get
                Return ResourceManager.GetString("C_ViewComments", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view.
        '''</summary>
        Friend ReadOnly Property C_viewForm() As String
            Get
                Return ResourceManager.GetString("C_viewForm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to viewimganntatext.
        '''</summary>
        Friend ReadOnly Property C_viewimganntatext() As String
            Get
                Return ResourceManager.GetString("C_viewimganntatext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the image document.
        '''</summary>
        Friend ReadOnly Property C_ViewImgDoc() As String
            Get
                Return ResourceManager.GetString("C_ViewImgDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to viewOriobj.
        '''</summary>
        Friend ReadOnly Property C_viewOriobj() As String
            Get
                Return ResourceManager.GetString("C_viewOriobj", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View T.
        '''</summary>
        Friend ReadOnly Property C_ViewT() As String
            Get
                Return ResourceManager.GetString("C_ViewT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the task details.
        '''</summary>
        Friend ReadOnly Property C_viewtask() As String
            Get
                Return ResourceManager.GetString("C_viewtask", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the design template.
        '''</summary>
        Friend ReadOnly Property C_viewtemplate() As String
            Get
                Return ResourceManager.GetString("C_viewtemplate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the comment.
        '''</summary>
        Friend ReadOnly Property C_viewtu() As String
            Get
                Return ResourceManager.GetString("C_viewtu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tucho point.
        '''</summary>
        Friend ReadOnly Property C_viewtucho() As String
            Get
                Return ResourceManager.GetString("C_viewtucho", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view the type.
        '''</summary>
        Friend ReadOnly Property C_viewtype() As String
            Get
                Return ResourceManager.GetString("C_viewtype", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to view type selection.
        '''</summary>
        Friend ReadOnly Property C_ViewTypeSele() As String
            Get
                Return ResourceManager.GetString("C_ViewTypeSele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to virtual part code.
        '''</summary>
        Friend ReadOnly Property C_VirtuPartId() As String
            Get
                Return ResourceManager.GetString("C_VirtuPartId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to vision proportion.
        '''</summary>
        Friend ReadOnly Property C_visionprecmpr() As String
            Get
                Return ResourceManager.GetString("C_visionprecmpr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Waste/Unsealed.
        '''</summary>
        Friend ReadOnly Property C_WasteOrUnsealed() As String
            Get
                Return ResourceManager.GetString("C_WasteOrUnsealed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to watchT.
        '''</summary>
        Friend ReadOnly Property C_WatchT() As String
            Get
                Return ResourceManager.GetString("C_WatchT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Wednesday.
        '''</summary>
        Friend ReadOnly Property C_Wednesday() As String
            Get
                Return ResourceManager.GetString("C_Wednesday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to weith the same.
        '''</summary>
        Friend ReadOnly Property C_weithesame() As String
            Get
                Return ResourceManager.GetString("C_weithesame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow instance properties.
        '''</summary>
        Friend ReadOnly Property C_wfinspro() As String
            Get
                Return ResourceManager.GetString("C_wfinspro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow instance selection.
        '''</summary>
        Friend ReadOnly Property C_wfinssele() As String
            Get
                Return ResourceManager.GetString("C_wfinssele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow instance.
        '''</summary>
        Friend ReadOnly Property C_wfinstence() As String
            Get
                Return ResourceManager.GetString("C_wfinstence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow template properties.
        '''</summary>
        Friend ReadOnly Property C_wftempro() As String
            Get
                Return ResourceManager.GetString("C_wftempro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow template selection.
        '''</summary>
        Friend ReadOnly Property C_wftemsele() As String
            Get
                Return ResourceManager.GetString("C_wftemsele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to where.
        '''</summary>
        Friend ReadOnly Property C_where() As String
            Get
                Return ResourceManager.GetString("C_where", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to WhoUsing.
        '''</summary>
        Friend ReadOnly Property C_WhoUsing() As String
            Get
                Return ResourceManager.GetString("C_WhoUsing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to wildcard.
        '''</summary>
        Friend ReadOnly Property C_wildcard() As String
            Get
                Return ResourceManager.GetString("C_wildcard", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to windows.
        '''</summary>
        Friend ReadOnly Property C_Windows() As String
            Get
                Return ResourceManager.GetString("C_Windows", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to without.
        '''</summary>
        Friend ReadOnly Property C_without() As String
            Get
                Return ResourceManager.GetString("C_without", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to without permission, please contact the administrator!.
        '''</summary>
        Friend ReadOnly Property C_withoutper() As String
            Get
                Return ResourceManager.GetString("C_withoutper", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to work describe.
        '''</summary>
        Friend ReadOnly Property C_workdescrip() As String
            Get
                Return ResourceManager.GetString("C_workdescrip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to work table.
        '''</summary>
        Friend ReadOnly Property C_WorkDesktop() As String
            Get
                Return ResourceManager.GetString("C_WorkDesktop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to workflow.
        '''</summary>
        Friend ReadOnly Property C_workflow() As String
            Get
                Return ResourceManager.GetString("C_workflow", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
