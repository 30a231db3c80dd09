Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  查找类似 工作流-工作内容 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_WorkFlow1() As String
            Get
                Return ResourceManager.GetString("C_WorkFlow1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 任务Id 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_WorkFlowId() As String
            Get
                Return ResourceManager.GetString("C_WorkFlowId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 查看工作流实例信息 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workflowinsinfor() As String
            Get
                Return ResourceManager.GetString("C_workflowinsinfor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择工作流 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workflowsele() As String
            Get
                Return ResourceManager.GetString("C_workflowsele", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作流步骤 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_WorkflowSteps() As String
            Get
                Return ResourceManager.GetString("C_WorkflowSteps", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作空间 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workmenu() As String
            Get
                Return ResourceManager.GetString("C_workmenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作目录 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workPath() As String
            Get
                Return ResourceManager.GetString("C_workPath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作场所 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_WorkPlace() As String
            Get
                Return ResourceManager.GetString("C_WorkPlace", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作进度 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workprotem() As String
            Get
                Return ResourceManager.GetString("C_workprotem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作空间中文档数 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workspaceCount() As String
            Get
                Return ResourceManager.GetString("C_workspaceCount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 个，对象 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workspaceCouObj() As String
            Get
                Return ResourceManager.GetString("C_workspaceCouObj", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作空间对象 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_workspaceObject() As String
            Get
                Return ResourceManager.GetString("C_workspaceObject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作转办 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_worktrasfstaff() As String
            Get
                Return ResourceManager.GetString("C_worktrasfstaff", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作流-批注 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_writeannota() As String
            Get
                Return ResourceManager.GetString("C_writeannota", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 yyyy-MM-dd 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property C_YearMonthDay() As String
            Get
                Return ResourceManager.GetString("C_YearMonthDay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property CsoftEdit() As String
            Get
                Return ResourceManager.GetString("CsoftEdit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 表查询 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property d() As String
            Get
                Return ResourceManager.GetString("d", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 链路查询 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property l() As String
            Get
                Return ResourceManager.GetString("l", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改标识 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AccordId() As String
            Get
                Return ResourceManager.GetString("M_AccordId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 系统默认自动关联 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AccSysSetAutoRel() As String
            Get
                Return ResourceManager.GetString("M_AccSysSetAutoRel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_Add() As String
            Get
                Return ResourceManager.GetString("M_Add", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 |添加附件成功！|添加附件失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_addannofile() As String
            Get
                Return ResourceManager.GetString("M_addannofile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加复杂条件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddComplexCondition() As String
            Get
                Return ResourceManager.GetString("M_AddComplexCondition", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加参数 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_AddConfigurationVar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 （请从已知变量中增加变量，或在变量名输入框中输入变量名称后增加变量） 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddConfigurationVarGetValue() As String
            Get
                Return ResourceManager.GetString("M_AddConfigurationVarGetValue", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加分组 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddConfigurationVarGroup() As String
            Get
                Return ResourceManager.GetString("M_AddConfigurationVarGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 |增加 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddL() As String
            Get
                Return ResourceManager.GetString("M_AddL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加嵌套 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddNested() As String
            Get
                Return ResourceManager.GetString("M_AddNested", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加部件与指向图档的关联关系成功并已检入！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddPartImgDoc() As String
            Get
                Return ResourceManager.GetString("M_AddPartImgDoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加时部件不存在，是否需要新建该部件，若是，则增加 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddPartNotExist() As String
            Get
                Return ResourceManager.GetString("M_AddPartNotExist", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加报表模板成功！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_addreptemsucc() As String
            Get
                Return ResourceManager.GetString("M_addreptemsucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加简单条件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddSimpleCondition() As String
            Get
                Return ResourceManager.GetString("M_AddSimpleCondition", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 新建版本 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddT() As String
            Get
                Return ResourceManager.GetString("M_AddT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加失败原因 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddTErrorReason() As String
            Get
                Return ResourceManager.GetString("M_AddTErrorReason", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加到电子公告板失败 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddToElectroniceNoticeBoardFailure() As String
            Get
                Return ResourceManager.GetString("M_AddToElectroniceNoticeBoardFailure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加到电子公告板成功 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddToElectroniceNoticeBoardSuccess() As String
            Get
                Return ResourceManager.GetString("M_AddToElectroniceNoticeBoardSuccess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加到个人收藏成功 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddToPersonalFavoritesSuccess() As String
            Get
                Return ResourceManager.GetString("M_AddToPersonalFavoritesSuccess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加工作流 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AddWorkflow() As String
            Get
                Return ResourceManager.GetString("M_AddWorkflow", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 ，调整后： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_adjafer() As String
            Get
                Return ResourceManager.GetString("M_adjafer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 调整前： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_adjbefore() As String
            Get
                Return ResourceManager.GetString("M_adjbefore", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 加入等待序列，等待处理 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_adjsucess() As String
            Get
                Return ResourceManager.GetString("M_adjsucess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在影响%s个CAD图档，请稍后…… 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_affectcad() As String
            Get
                Return ResourceManager.GetString("M_affectcad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请重新输入 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_againinput() As String
            Get
                Return ResourceManager.GetString("M_againinput", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已检查成功[%s]项，检查失败[%s]项 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alcheordiscantcheou() As String
            Get
                Return ResourceManager.GetString("M_alcheordiscantcheou", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已检出％s配置有效性检查失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alexiandeffcheckout() As String
            Get
                Return ResourceManager.GetString("M_alexiandeffcheckout", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已存在，并不是当前产品下的部件！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alexiscurrpro() As String
            Get
                Return ResourceManager.GetString("M_alexiscurrpro", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已存在，与预设的部件类型不符，是否更新为预设的部件类型？ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alexisdefaparttype() As String
            Get
                Return ResourceManager.GetString("M_alexisdefaparttype", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 全部 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_Allexb() As String
            Get
                Return ResourceManager.GetString("M_Allexb", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所有CAXA文件(*.exb)|*.exb 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_allfile() As String
            Get
                Return ResourceManager.GetString("M_allfile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所有文件(*.*)|*.* 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AllFile1() As String
            Get
                Return ResourceManager.GetString("M_AllFile1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所有文件(*.*)|*.* 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_allFileAMC() As String
            Get
                Return ResourceManager.GetString("M_allFileAMC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 包含所有： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AllHave() As String
            Get
                Return ResourceManager.GetString("M_AllHave", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所有部件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_allPart() As String
            Get
                Return ResourceManager.GetString("M_allPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 全选 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AllSelect() As String
            Get
                Return ResourceManager.GetString("M_AllSelect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所有支持的UG装置文件(*.prt,*.PrtDot)|*.prt;*.PrtDot|UG配置文件(*.dat)|*.dat|所有文件(*.*)|*.* 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AllUG() As String
            Get
                Return ResourceManager.GetString("M_AllUG", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已添加当前工作中转流程，请重新选择要添加的流程！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AlreadyAddCurrWorkFlowReselect() As String
            Get
                Return ResourceManager.GetString("M_AlreadyAddCurrWorkFlowReselect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已是 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AlreadyBe() As String
            Get
                Return ResourceManager.GetString("M_AlreadyBe", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已存在 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alreadyexist() As String
            Get
                Return ResourceManager.GetString("M_alreadyexist", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已存在相同的升版检查流程，请到升版检查流程查询中查询！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AlreadyExistPCheck() As String
            Get
                Return ResourceManager.GetString("M_AlreadyExistPCheck", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已提交当前流程，不能重新选择流程！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AlreadySubmitFlowReselect() As String
            Get
                Return ResourceManager.GetString("M_AlreadySubmitFlowReselect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已提交检查的流程当前处于无效状态，只能查看，不能进行检入！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alsubmitproopinv() As String
            Get
                Return ResourceManager.GetString("M_alsubmitproopinv", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已提交的流程中包含未检入的工作系文件，不能进行检入！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alsubmitwfnotcheckin() As String
            Get
                Return ResourceManager.GetString("M_alsubmitwfnotcheckin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已选择处理人员中存在自己，请重新选择！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_alworktrasfselfresele() As String
            Get
                Return ResourceManager.GetString("M_alworktrasfselfresele", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 配置关联部件之间的构成关系 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AmongConfigurationRelation() As String
            Get
                Return ResourceManager.GetString("M_AmongConfigurationRelation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 之间的子 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_amongsub() As String
            Get
                Return ResourceManager.GetString("M_amongsub", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 存在以下文件，是否选择进行更新？ \n %s 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_anavirdiskfiletip() As String
            Get
                Return ResourceManager.GetString("M_anavirdiskfiletip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 或 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndL() As String
            Get
                Return ResourceManager.GetString("M_AndL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 并且相关技术人员 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndSJ() As String
            Get
                Return ResourceManager.GetString("M_AndSJ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 并且相关图档 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndSJT() As String
            Get
                Return ResourceManager.GetString("M_AndSJT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 并且相关源 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_andsource() As String
            Get
                Return ResourceManager.GetString("M_andsource", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 并且相关任务单 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndST() As String
            Get
                Return ResourceManager.GetString("M_AndST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 添加子部件构成关系时，仿真
        '''子部件已关联的“零部件在仿真/试验流程中”和“部件的构成关系待发布” 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndSubPartStruRelSucc() As String
            Get
                Return ResourceManager.GetString("M_AndSubPartStruRelSucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 并且相关任务书 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AndT() As String
            Get
                Return ResourceManager.GetString("M_AndT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 下载失败，文件名:
        '''Exception:
        '''文件名:
        '''Exception: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AnnexDownLoadFail() As String
            Get
                Return ResourceManager.GetString("M_AnnexDownLoadFail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 下载完成，文件名: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AnnexDownLoadSucc() As String
            Get
                Return ResourceManager.GetString("M_AnnexDownLoadSucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 发送失败，文件名: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AnnexSendfail() As String
            Get
                Return ResourceManager.GetString("M_AnnexSendfail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 没有任何内容的更新是不允许保存的！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_annoalupdsavewhe() As String
            Get
                Return ResourceManager.GetString("M_annoalupdsavewhe", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 注意：批注内容长度不能超过900个字符！一个汉字算2个字符,一个英文字母算1个字符！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_annocontlenless900() As String
            Get
                Return ResourceManager.GetString("M_annocontlenless900", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 删除附件成功！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_annofiledelsucc() As String
            Get
                Return ResourceManager.GetString("M_annofiledelsucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 批注保存成功！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_annosavesucc() As String
            Get
                Return ResourceManager.GetString("M_annosavesucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 批注下载完成！
        '''下载位置:
        '''文件名: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_anntxtdwcom() As String
            Get
                Return ResourceManager.GetString("M_anntxtdwcom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 批注下载失败！
        '''Exception:
        '''文件名:
        '''Exception: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_anntxtdwfail() As String
            Get
                Return ResourceManager.GetString("M_anntxtdwfail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 没有搜索到数据，请试着更改搜索条件！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_anosearchtryaga() As String
            Get
                Return ResourceManager.GetString("M_anosearchtryaga", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 应用成功 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_applisucc() As String
            Get
                Return ResourceManager.GetString("M_applisucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 审批己经完成，正在启动流程
        '''审批己经完成，不要重复启动流程 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ApprovalHadFininshPBeing() As String
            Get
                Return ResourceManager.GetString("M_ApprovalHadFininshPBeing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 作为 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_As() As String
            Get
                Return ResourceManager.GetString("M_As", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请确认该零部件是否不被使用，若否，请先删除所有关系后再删除！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AscertainPartNotUseThenDel() As String
            Get
                Return ResourceManager.GetString("M_AscertainPartNotUseThenDel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 总成部件标识 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AssemblyPartId() As String
            Get
                Return ResourceManager.GetString("M_AssemblyPartId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 总成部件标识不能为空，请先查询选择总成部件后，再保存！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AssemblyPartIdCannotNullPSelectThenSave() As String
            Get
                Return ResourceManager.GetString("M_AssemblyPartIdCannotNullPSelectThenSave", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 总成部件版本 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AssemblyPartVersion() As String
            Get
                Return ResourceManager.GetString("M_AssemblyPartVersion", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 总成件标识 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AssemId() As String
            Get
                Return ResourceManager.GetString("M_AssemId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 分配到人 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_assighuser() As String
            Get
                Return ResourceManager.GetString("M_assighuser", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 分配给角色 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_assRole() As String
            Get
                Return ResourceManager.GetString("M_assRole", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 属性值不能为空，请选择属性值！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AttributeValueNotNull() As String
            Get
                Return ResourceManager.GetString("M_AttributeValueNotNull", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 授权了工艺路线比对！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AuPdcS() As String
            Get
                Return ResourceManager.GetString("M_AuPdcS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 授权时选择的资源为空！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_authoErrorres() As String
            Get
                Return ResourceManager.GetString("M_authoErrorres", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 角色已授权对象操作权限： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_autholookover() As String
            Get
                Return ResourceManager.GetString("M_autholookover", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 Bom不能比较工艺路线！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AuthoNoProStruCompare() As String
            Get
                Return ResourceManager.GetString("M_AuthoNoProStruCompare", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 已删除的流程无法进行授权操作！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_authoopinval() As String
            Get
                Return ResourceManager.GetString("M_authoopinval", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 设置完成！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_authosetcom() As String
            Get
                Return ResourceManager.GetString("M_authosetcom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 设置失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_authosetfail() As String
            Get
                Return ResourceManager.GetString("M_authosetfail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 AutoCAD文件(*.dwg,*.dws)|*.dwg;*.dws 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_autocadfile() As String
            Get
                Return ResourceManager.GetString("M_autocadfile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 将此任务单的所有附件、流程、批注等信息拷贝到新任务单版本中 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AutoCopyUpgradeTip() As String
            Get
                Return ResourceManager.GetString("M_AutoCopyUpgradeTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 自动关联 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AutoRL() As String
            Get
                Return ResourceManager.GetString("M_AutoRL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 自动升级服务 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_AutoUpgradeService() As String
            Get
                Return ResourceManager.GetString("M_AutoUpgradeService", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 打回 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_Back() As String
            Get
                Return ResourceManager.GetString("M_Back", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 以下CAD图背景为空： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_background() As String
            Get
                Return ResourceManager.GetString("M_background", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在备份要素集... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_backupfeature() As String
            Get
                Return ResourceManager.GetString("M_backupfeature", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 错误：未设置正确的未发布产品存放路径，备份失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_bakpolsetincorr() As String
            Get
                Return ResourceManager.GetString("M_bakpolsetincorr", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 环境配置成功 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_baksetSucc() As String
            Get
                Return ResourceManager.GetString("M_baksetSucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 当前并不是此父类下的节点，不能删除！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_basepronodel() As String
            Get
                Return ResourceManager.GetString("M_basepronodel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 没有与当前父类直接的子下级类别，不需要删除！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_basepronotdel() As String
            Get
                Return ResourceManager.GetString("M_basepronotdel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 还存在部件、零件图档不能被删除，下面是不能被删除的部件、零件图档： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_basepropagenotdel() As String
            Get
                Return ResourceManager.GetString("M_basepropagenotdel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 所选择的父类下的所有直接子类必须是同一个父类下的类别才允许排序！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_baseproupsort() As String
            Get
                Return ResourceManager.GetString("M_baseproupsort", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 由: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_Before() As String
            Get
                Return ResourceManager.GetString("M_Before", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改前的时间信息在集合中没有找到，请重新更新时间信息！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BeforeTimeNotFoundPResetTime() As String
            Get
                Return ResourceManager.GetString("M_BeforeTimeNotFoundPResetTime", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 部件关联文件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_beFro() As String
            Get
                Return ResourceManager.GetString("M_beFro", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_being() As String
            Get
                Return ResourceManager.GetString("M_being", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在其他设置，请等待！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_beingother() As String
            Get
                Return ResourceManager.GetString("M_beingother", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 设置在 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_beorg() As String
            Get
                Return ResourceManager.GetString("M_beorg", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 被引用次数 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BeQuoteCount() As String
            Get
                Return ResourceManager.GetString("M_BeQuoteCount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在撤销 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_berevoking() As String
            Get
                Return ResourceManager.GetString("M_berevoking", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在搜索... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_besearching() As String
            Get
                Return ResourceManager.GetString("M_besearching", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 正在搜索，请稍后... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_besearchingwait() As String
            Get
                Return ResourceManager.GetString("M_besearchingwait", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 按部件列表的上传失败，在上传部件时，部件类型属性丢失！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BeTUpLdFail() As String
            Get
                Return ResourceManager.GetString("M_BeTUpLdFail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 绑定对象类型成功！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_bindobjtypecom() As String
            Get
                Return ResourceManager.GetString("M_bindobjtypecom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 绑定对象类型失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_bindobjtypesetfail() As String
            Get
                Return ResourceManager.GetString("M_bindobjtypesetfail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 位图文件(*.bmp)|*.bmp 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_Bitmapfile() As String
            Get
                Return ResourceManager.GetString("M_Bitmapfile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 生成检出后的汇总清单文本？ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BOMCheckoutResutxt() As String
            Get
                Return ResourceManager.GetString("M_BOMCheckoutResutxt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 生成检入的汇总清单文本？ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BOMCheckResulttxt() As String
            Get
                Return ResourceManager.GetString("M_BOMCheckResulttxt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 BOM加载完毕...... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BomLdE() As String
            Get
                Return ResourceManager.GetString("M_BomLdE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 生成汇总清单成功！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BOMScs() As String
            Get
                Return ResourceManager.GetString("M_BOMScs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 借用的零部件的最新状态在浏览器已检测到，请更新借用的零部件！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BorrowPartHadBeDetectedChange() As String
            Get
                Return ResourceManager.GetString("M_BorrowPartHadBeDetectedChange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 被借用零部件标识 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BorrowPartId() As String
            Get
                Return ResourceManager.GetString("M_BorrowPartId", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 先从文件路径结构中选择一个 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_BtRe() As String
            Get
                Return ResourceManager.GetString("M_BtRe", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选中数据没有进行过电子仿真检查！检查无效 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_bulkdatanotemcheck() As String
            Get
                Return ResourceManager.GetString("M_bulkdatanotemcheck", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 按 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_By() As String
            Get
                Return ResourceManager.GetString("M_By", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 ，按状态选择的部件： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ByConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_ByConfigurationState", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 通过选项部件或功能分组部件来添加数据，当前并未设置选项部件或功能分组部件，请先在部件版本属性窗体中设置选项部件或功能分组部件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ByOptionPartOrFunctionalPart() As String
            Get
                Return ResourceManager.GetString("M_ByOptionPartOrFunctionalPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 ，按部件选择的部件： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ByPart() As String
            Get
                Return ResourceManager.GetString("M_ByPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 ，按产品选择的部件： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ByProduct() As String
            Get
                Return ResourceManager.GetString("M_ByProduct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 被用户 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_bytheuser() As String
            Get
                Return ResourceManager.GetString("M_bytheuser", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 调取方法 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CallMod() As String
            Get
                Return ResourceManager.GetString("M_CallMod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 放弃的其他更改都将丢失，是否继续放弃？ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CancelAbanAllEditCont() As String
            Get
                Return ResourceManager.GetString("M_CancelAbanAllEditCont", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 取消当前操作！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CancelCurrOperation() As String
            Get
                Return ResourceManager.GetString("M_CancelCurrOperation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 您是否确定要取消此授权！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CancelLicense() As String
            Get
                Return ResourceManager.GetString("M_CancelLicense", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 取消选择集成模式操作！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CancelSelectIntegrateTypePrompt() As String
            Get
                Return ResourceManager.GetString("M_CancelSelectIntegrateTypePrompt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加嵌套失败，请至少选择两件或两件以上子条件组合增加嵌套！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotAddNestedMustSelectTwoOrMoreSubCondition() As String
            Get
                Return ResourceManager.GetString("M_CannotAddNestedMustSelectTwoOrMoreSubCondition", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 增加嵌套失败，请先检查嵌套是否存在交叉，若存在则无法增加嵌套！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotAddNestedPCheckNestIfHaveCross() As String
            Get
                Return ResourceManager.GetString("M_CannotAddNestedPCheckNestIfHaveCross", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能是自己的子件，请重新选择！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotBeItselfSonPartOperationInvalid() As String
            Get
                Return ResourceManager.GetString("M_CannotBeItselfSonPartOperationInvalid", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能删除在行嵌套，必须先要删除嵌套才能删除在行！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotDelInLineHaveNestedDelNestedFirst() As String
            Get
                Return ResourceManager.GetString("M_CannotDelInLineHaveNestedDelNestedFirst", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 删除嵌套失败，删除时必须至少选择两件或两件以上子条件组合！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotDelNested() As String
            Get
                Return ResourceManager.GetString("M_CannotDelNested", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 删除嵌套失败，请至少选择两件或两件以上子条件组合删除嵌套！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotDelNestedMustSelectTwoOrMoreSubCondition() As String
            Get
                Return ResourceManager.GetString("M_CannotDelNestedMustSelectTwoOrMoreSubCondition", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能删除不在同一条件级别下的条件，请先选择要删除的在同一条件级别下的条件行后删除！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotDelPSelectTheNeedToDelLine() As String
            Get
                Return ResourceManager.GetString("M_CannotDelPSelectTheNeedToDelLine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 任务书不存在无法浏览！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotFindMod() As String
            Get
                Return ResourceManager.GetString("M_CannotFindMod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 下列部件无法定位到: 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotFindPart() As String
            Get
                Return ResourceManager.GetString("M_CannotFindPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法获取配置参数！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotGetConfigurationParameter() As String
            Get
                Return ResourceManager.GetString("M_CannotGetConfigurationParameter", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法获取配置参数，请先定义配置参数！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotGetConfigurationParameterPFirstDefine() As String
            Get
                Return ResourceManager.GetString("M_CannotGetConfigurationParameterPFirstDefine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法获取部件号为:  的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotGetPart() As String
            Get
                Return ResourceManager.GetString("M_CannotGetPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能插入多行！请先选择一行数据。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotInsertPSelectOneLine() As String
            Get
                Return ResourceManager.GetString("M_CannotInsertPSelectOneLine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 工作转办失败，转办时必须指定后续办理人！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CannotTransferWorkFailReasonFollowUpPersonNotSpecified() As String
            Get
                Return ResourceManager.GetString("M_CannotTransferWorkFailReasonFollowUpPersonNotSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 对不起，您对此对象还没有该操作的权限！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_canobjpermis() As String
            Get
                Return ResourceManager.GetString("M_canobjpermis", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能将自己作为自己的子件，请重新选择图档！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantAsSelfSubPart() As String
            Get
                Return ResourceManager.GetString("M_CantAsSelfSubPart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能创建此图档，消息是： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cantcrethisimgdoc() As String
            Get
                Return ResourceManager.GetString("M_cantcrethisimgdoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能删除其他发起步骤增加的对象！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantDelOtherStepsIncreObj() As String
            Get
                Return ResourceManager.GetString("M_CantDelOtherStepsIncreObj", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 批注的内容无法展示！%s 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantExtDetCont() As String
            Get
                Return ResourceManager.GetString("M_CantExtDetCont", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 图文档管理流程已经发起，不能再修改提交者属性！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantExtImgDocProPInput() As String
            Get
                Return ResourceManager.GetString("M_CantExtImgDocProPInput", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 不能加入新的一行！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantFIXROWAddNewLine() As String
            Get
                Return ResourceManager.GetString("M_CantFIXROWAddNewLine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法获取对象类型记录列表！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantObPartRecord() As String
            Get
                Return ResourceManager.GetString("M_CantObPartRecord", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法获取查询结果，请重试！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantObQurResult() As String
            Get
                Return ResourceManager.GetString("M_CantObQurResult", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 无法更新产品结构的基本信息！请检查产品结构是否被检出或被检入。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantUpdProdStruInfor() As String
            Get
                Return ResourceManager.GetString("M_CantUpdProdStruInfor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 还缺少浏览该产品结构的必要条件，不能进行浏览！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CantViewProStru() As String
            Get
                Return ResourceManager.GetString("M_CantViewProStru", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 ，超出： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CgT() As String
            Get
                Return ResourceManager.GetString("M_CgT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改配置组标识 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeConfigurationGroup() As String
            Get
                Return ResourceManager.GetString("M_ChangeConfigurationGroup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改配置状态 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeConfigurationState() As String
            Get
                Return ResourceManager.GetString("M_ChangeConfigurationState", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改参数 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeConfigurationVar() As String
            Get
                Return ResourceManager.GetString("M_ChangeConfigurationVar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 修改订单BOM 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeOrderBOM() As String
            Get
                Return ResourceManager.GetString("M_ChangeOrderBOM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改产品 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeProduct() As String
            Get
                Return ResourceManager.GetString("M_ChangeProduct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改失败原因 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangePropertyErrorReason() As String
            Get
                Return ResourceManager.GetString("M_ChangePropertyErrorReason", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改子分类 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeSubclass() As String
            Get
                Return ResourceManager.GetString("M_ChangeSubclass", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改数量 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeTheNumber() As String
            Get
                Return ResourceManager.GetString("M_ChangeTheNumber", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 更改视图 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_ChangeView() As String
            Get
                Return ResourceManager.GetString("M_ChangeView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property M_Character() As String
            Get
                Return ResourceManager.GetString("M_Character", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查数据库中的版本设定是否与当前客户端程序匹配？ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckDatabaseVersionMatchTip() As String
            Get
                Return ResourceManager.GetString("M_CheckDatabaseVersionMatchTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检入完成。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checkincom() As String
            Get
                Return ResourceManager.GetString("M_checkincom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检入失败，已经作为后续任务交给相关技术人员处理，原因：第 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckinFail() As String
            Get
                Return ResourceManager.GetString("M_CheckinFail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 清单 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckOrder() As String
            Get
                Return ResourceManager.GetString("M_CheckOrder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出完成。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checkoutcom() As String
            Get
                Return ResourceManager.GetString("M_checkoutcom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出未检入！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checkoutnotcheckin() As String
            Get
                Return ResourceManager.GetString("M_checkoutnotcheckin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出产品结构后无法更新产品结构! 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckoutNotUpdPSInfor() As String
            Get
                Return ResourceManager.GetString("M_CheckoutNotUpdPSInfor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出操作失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checkoutopinv() As String
            Get
                Return ResourceManager.GetString("M_checkoutopinv", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出的同时会同时检出所有子句，您是否确定检出？如果选择否，将会单独检出此母件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckoutPCheck() As String
            Get
                Return ResourceManager.GetString("M_CheckoutPCheck", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检出完毕！
        '''检出路径: \mapserver\data. 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckoutSucc() As String
            Get
                Return ResourceManager.GetString("M_CheckoutSucc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查产品结构规模中... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckProStruSize() As String
            Get
                Return ResourceManager.GetString("M_CheckProStruSize", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 rea编号或名称过长！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checkrepidornamelong() As String
            Get
                Return ResourceManager.GetString("M_checkrepidornamelong", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查结果：信息已导入到： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_CheckResultIn() As String
            Get
                Return ResourceManager.GetString("M_CheckResultIn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查模板未被审核，无法定制！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checktemnotrb() As String
            Get
                Return ResourceManager.GetString("M_checktemnotrb", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查失败！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_checktscs() As String
            Get
                Return ResourceManager.GetString("M_checktscs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 在检入包含的文件列表中没有相关的对象可以检入！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cheincomfobjnotche() As String
            Get
                Return ResourceManager.GetString("M_cheincomfobjnotche", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 检查由图档生成的部件是否已经存在，如果已存在则不再创建... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cheouimgdocu() As String
            Get
                Return ResourceManager.GetString("M_cheouimgdocu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 输出图档文件... 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cheouimgfiledoc() As String
            Get
                Return ResourceManager.GetString("M_cheouimgfiledoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 操作部件时，如果创建了新部件版本，就自动创建与各图档之间的关联关系；选择至少一种主图档作为操作部件时新建部件版本的条件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cheoupartwhecrenewver() As String
            Get
                Return ResourceManager.GetString("M_cheoupartwhecrenewver", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 操作部件时，如果部件版本有变化就根据配置设置的条件发送消息；选择至少一种主图档作为操作部件时有变化的条件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cheoupartwhesendmes() As String
            Get
                Return ResourceManager.GetString("M_cheoupartwhesendmes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择导出时列标题导出路径！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chodwpath() As String
            Get
                Return ResourceManager.GetString("M_chodwpath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择您需要导出的模板，快捷定制模板导出路径： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choExTemp() As String
            Get
                Return ResourceManager.GetString("M_choExTemp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择导入的数据文件，导入文件格式选择： FenmeNo_Configuration.cfg文件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choimppolfile() As String
            Get
                Return ResourceManager.GetString("M_choimppolfile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择您需要导出到的文档路径，快速选择路径： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cholsysdoc() As String
            Get
                Return ResourceManager.GetString("M_cholsysdoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择您需要导出的测试模板，快捷定制模板导出路径： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_cholt() As String
            Get
                Return ResourceManager.GetString("M_cholt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择导出到ERP接口文件输出路径。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chooerpintefile() As String
            Get
                Return ResourceManager.GetString("M_chooerpintefile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择模板文件路径。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choonetemp() As String
            Get
                Return ResourceManager.GetString("M_choonetemp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择报表文件路径。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chooreport() As String
            Get
                Return ResourceManager.GetString("M_chooreport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择已取消！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choosecancel() As String
            Get
                Return ResourceManager.GetString("M_choosecancel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择要连接的数据库！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chooseDb() As String
            Get
                Return ResourceManager.GetString("M_chooseDb", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选定一个要录入的设置。 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chooseset() As String
            Get
                Return ResourceManager.GetString("M_chooseset", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择条件！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choosumcondi() As String
            Get
                Return ResourceManager.GetString("M_choosumcondi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择需要打印的报表模板文件！快捷定制模板导出路径： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choreptem() As String
            Get
                Return ResourceManager.GetString("M_choreptem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择的原文件在服务器的磁盘中不存在！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chosafdiskfile() As String
            Get
                Return ResourceManager.GetString("M_chosafdiskfile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择您需要导出到的路径： 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chosoftpath() As String
            Get
                Return ResourceManager.GetString("M_chosoftpath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择使用图标路径！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chotubiaol() As String
            Get
                Return ResourceManager.GetString("M_chotubiaol", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 请选择图元模板文件的位置！ 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chotuTemplate() As String
            Get
                Return ResourceManager.GetString("M_chotuTemplate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 选择更新的报表模板文件 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_choupdreptem() As String
            Get
                Return ResourceManager.GetString("M_choupdreptem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  查找类似 在虚拟客户端中，如果没有检入时，默认保存路径：PDM不保存 的本地化字符串。
        '''</summary>
        Friend ReadOnly Property M_chovirdiskpath() As String
            Get
                Return ResourceManager.GetString("M_chovirdiskpath", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
