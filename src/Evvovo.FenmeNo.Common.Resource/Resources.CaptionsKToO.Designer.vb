Namespace My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_KMResource() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_KMResource", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Last() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Last", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lastestendtime() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lastestendtime", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lastestversion() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lastestversion", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LastetVersionMUseS() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LastetVersionMUseS", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LastetVersionSUseS() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LastetVersionSUseS", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_late() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_late", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LBOMFdFauPCheck() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LBOMFdFauPCheck", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LBOMFdFauPCheckOrRe() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LBOMFdFauPCheckOrRe", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LBOMFdSc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LBOMFdSc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LclFImpSet() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LclFImpSet", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ldtpwp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ldtpwp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LeaderApproach() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LeaderApproach", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LeaderId() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LeaderId", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LeaderName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LeaderName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_leftClalogo() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_leftClalogo", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_leftclapro() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_leftclapro", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Length() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Length", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lessthan() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lessthan", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lessthanequalto() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lessthanequalto", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LHIdNull() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LHIdNull", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LHNull() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LHNull", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LIdNlTLRs() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LIdNlTLRs", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Line() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Line", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LineId() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LineId", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_list() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_list", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ListAllProduct() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ListAllProduct", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_listExtract() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_listExtract", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ListRelPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ListRelPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LlCode() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LlCode", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LlCodeNullNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LlCodeNullNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LlNameNullNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LlNameNullNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LoadStructure() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LoadStructure", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LoadT() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LoadT", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LoadTFauOrT() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LoadTFauOrT", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LoadTSc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LoadTSc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_localfileimp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_localfileimp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_localpath() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_localpath", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Lock() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Lock", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LockCurrEditPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LockCurrEditPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lockun() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lockun", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_logicaloper() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_logicaloper", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LoginName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LoginName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LogManage() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LogManage", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_logo() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_logo", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_logout() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_logout", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lookover() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lookover", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lookovercont() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lookovercont", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOpNew() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOpNew", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOpNewOrg() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOpNewOrg", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOpOrgid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOpOrgid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOpReN() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOpReN", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOpRenewOrgId() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOpRenewOrgId", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LOrgid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LOrgid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_losignstep() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_losignstep", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_LTIdNullNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_LTIdNullNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_lwfiehasno() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_lwfiehasno", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Lwfileexten() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Lwfileexten", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Lwfileset() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Lwfileset", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_machinetime() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_machinetime", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_madeproduct() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_madeproduct", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_maindocview() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_maindocview", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mainTudang() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mainTudang", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ManagementOfApprovalProcess() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ManagementOfApprovalProcess", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_manappvotask() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_manappvotask", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_markdiffer() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_markdiffer", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_matchprecesort() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_matchprecesort", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_materialdescri() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_materialdescri", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_materials() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_materials", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_materialtype() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_materialtype", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mathopera() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mathopera", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_medianline() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_medianline", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_menuSet() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_menuSet", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mergeofsamepart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mergeofsamepart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesAnnex() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesAnnex", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesCont() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesCont", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesList() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesList", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_messageset() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_messageset", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesStatus() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesStatus", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesTopic() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesTopic", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mesType() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mesType", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_MHighVersion() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_MHighVersion", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_MHistory() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_MHistory", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mix() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mix", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ModelSetPriority() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ModelSetPriority", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ModifyFiles() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ModifyFiles", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ModifyProductSubClassName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ModifyProductSubClassName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ModifyT() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ModifyT", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ModifyTheSelectedProductSubClassOrClass() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ModifyTheSelectedProductSubClassOrClass", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_moitor() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_moitor", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Monday() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Monday", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_moveobj() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_moveobj", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_MoveProduct() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_MoveProduct", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_MoveR() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_MoveR", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_MoveTo() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_MoveTo", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_mulconsepbycomm() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_mulconsepbycomm", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_name() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_name", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_navigation() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_navigation", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_New() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_New", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newcondition() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newcondition", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewConfigurationState() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewConfigurationState", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newCounter() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newCounter", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newdatamenu() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newdatamenu", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newdisk() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newdisk", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewDoc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewDoc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewFdFiles() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewFdFiles", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newfileType() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newfileType", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newgenereport() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newgenereport", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newimgdoc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newimgdoc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewMessage() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewMessage", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newpart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newpart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewPartId() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewPartId", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewPartNumber() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewPartNumber", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newproduct() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newproduct", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewProductSubClass() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewProductSubClass", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NewProductSubClassOrProduct() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NewProductSubClassOrProduct", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newreport() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newreport", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newreporttype() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newreporttype", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newstep() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newstep", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newstoolstart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newstoolstart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newtask() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newtask", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newtumenureport() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newtumenureport", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_newtumenutype() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_newtumenutype", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NextPage() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NextPage", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_nextstepid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_nextstepid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_nextstepleader() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_nextstepleader", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_nextsteporg() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_nextsteporg", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_nextwork() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_nextwork", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NMeetingNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NMeetingNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NNameNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NNameNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NNumNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NNumNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoConfirm() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoConfirm", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NodeCopy() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NodeCopy", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NodeCut() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NodeCut", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NodeDelete() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NodeDelete", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NodePaste() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NodePaste", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NodeReplace() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NodeReplace", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_noeffect() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_noeffect", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_noimage() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_noimage", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Non() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Non", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightNewProductSubClassUnderTheFirstSubClassOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightNewProductSubClassUnderTheFirstSubClassOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightNewProductUnderTheFirstSubClassOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightNewProductUnderTheFirstSubClassOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToCopyProductConfigurationState() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToCopyProductConfigurationState", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToDelProductConfigurationState() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToDelProductConfigurationState", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToDelTheProductOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToDelTheProductOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToDelTheProductSubClassOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToDelTheProductSubClassOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToModifyProductConfigurationState() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToModifyProductConfigurationState", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToModifyProductOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToModifyProductOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToModifyProductSubClassOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToModifyProductSubClassOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToNewProductConfigurationState() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToNewProductConfigurationState", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToNewProductConfigurationStateSoCannotPaste() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToNewProductConfigurationStateSoCannotPaste", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoRightToViewProductOperationInvalid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoRightToViewProductOperationInvalid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NoSelectNeedCopyConfigurationStateSoCannotPaste() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NoSelectNeedCopyConfigurationStateSoCannotPaste", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_nosubitem() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_nosubitem", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotAllowDeleteSuperFolder() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotAllowDeleteSuperFolder", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotAllowUpdateDifferentType() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotAllowUpdateDifferentType", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notbackup() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notbackup", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotComplete() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotComplete", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_note() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_note", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notearly() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notearly", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notefea() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notefea", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notequal() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notequal", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notice() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notice", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notidaibaksupp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notidaibaksupp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notlate() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notlate", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notsigh() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notsigh", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_notsimilar() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_notsimilar", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotStart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotStart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotSupportDragAndDropOperationUnderProductBigClass() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotSupportDragAndDropOperationUnderProductBigClass", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotSupportTheOperationUnderProductBigClassAndProductFirstSubClassPInCompanyModelingTool() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotSupportTheOperationUnderProductBigClassAndProductFirstSubClassPInCompanyMo" & _
                        "delingTool", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotSupportTheOperationUnderProductBigClassPInCompanyModelingTool() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotSupportTheOperationUnderProductBigClassPInCompanyModelingTool", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NotSupportTheOperationUnderProductFirstSubClassPInCompanyModelingTool() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NotSupportTheOperationUnderProductFirstSubClassPInCompanyModelingTool", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NReNNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NReNNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NSRPty() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NSRPty", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ntsyserrorexit() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ntsyserrorexit", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_null() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_null", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NullNOp() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NullNOp", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NumberOfFuncPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NumberOfFuncPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NumberOfImgDoc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NumberOfImgDoc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_numberoflayer() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_numberoflayer", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NumberOfOptionPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NumberOfOptionPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_NumberOfSubPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_NumberOfSubPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_objclabind() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_objclabind", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_objclass() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_objclass", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_objdaihao() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_objdaihao", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ObjDImport() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ObjDImport", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_object() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_object", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_objectAccessRight() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_objectAccessRight", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ObjectNameUnDetermined() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ObjectNameUnDetermined", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ObjId() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ObjId", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ObjIdIs() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ObjIdIs", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_obsopart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_obsopart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_ofselectcondi() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_ofselectcondi", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_oid() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_oid", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_oidName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_oidName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_oidStyle() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_oidStyle", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_oneMonth() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_oneMonth", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_open() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_open", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OpenFile() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OpenFile", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_openFolder() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_openFolder", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OpenPF() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OpenPF", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OpenProDir() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OpenProDir", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_openprojtask() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_openprojtask", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Operating() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Operating", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_operator() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_operator", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_operName() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_operName", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_opertipcdlrdel() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_opertipcdlrdel", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_opfield() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_opfield", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_opoptions() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_opoptions", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_optional() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_optional", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OptionPart() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OptionPart", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OptionPartGroup() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OptionPartGroup", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_optionval() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_optionval", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_or() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_or", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Order() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Order", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_Orders() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_Orders", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_orgAttri() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_orgAttri", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_orgdata() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_orgdata", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OrgLogo() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OrgLogo", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_orgMember() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_orgMember", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OrgStruc() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OrgStruc", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_other() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_other", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_outputexcel() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_outputexcel", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OutputForm() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OutputForm", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_overtime() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_overtime", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OverTimeApproach() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OverTimeApproach", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_overtimemes() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_overtimemes", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OverTimeReceiver() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OverTimeReceiver", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_OverTimeReceiverApproach() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_OverTimeReceiverApproach", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_overtimeset() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_overtimeset", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_overtmesset() As String
            Get
                Return Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.ResourceManager.GetString("C_overtmesset", Global.Evvovo.FenmeNo.Common.Resource.My.Resources.Resources.resourceCulture)
            End Get
        End Property
    End Module
End Namespace
