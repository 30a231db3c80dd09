Option Strict On
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common.Function
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.DEL.Postil

''' <summary>
''' 工作流实例提供者操作接口
''' </summary>
Public Interface IWfRequester
    ''' <summary>
    ''' 触发者绑定工作流实例集合
    ''' </summary>
    Property WorkflowInstances() As WorkFlowInstance

    ''' <summary>
    ''' 工作流实例状态转化前，数据库操作，由工作流实例提供者实现
    ''' </summary>
    Sub PreWkfInsStateTransform(ByVal wkfIns As WorkFlowInstance, ByVal stateTrans As StateTransform)

    ''' <summary>
    ''' 工作流实例状态转化后，数据库操作，由工作流实例提供者实现
    ''' </summary>
    Sub PostWkfInsStateTransform(ByVal wkfIns As WorkFlowInstance, ByVal stateTrans As StateTransform)
End Interface
