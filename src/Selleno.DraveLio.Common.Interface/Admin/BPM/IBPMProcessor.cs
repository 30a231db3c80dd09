/*
 * Declares the workflow engine contract that callers use to create and drive process instances,
 * activity instances and work items, and to record remarks, change proposals, work-devolve rules,
 * rule monitors and process classes. Many members take the acting user's Guid first and return a
 * bool, while reads hand their results back through out parameters, mostly as DELBPMEntityList
 * collections. Some members instead take a string UserLogID, take no user at all, or return a
 * DataSet, ArrayList or array directly, so callers must handle each style. No call order is
 * declared here.
 */
using System;
using System.Data;
using System.Collections;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.DEL.Admin.BPM;



namespace Selleno.DraveLio.Common.Interface.Admin.BPM
{
    public interface IBPMProcessor
    {
        //FillWorkList
        bool FillWorkList(System.Guid UserID);

        //ProcessInstance related
        bool CreateProcessInstance(System.Guid UserID, DELProcessInstance MyNewProcessInstance);
        /// <summary>
        /// Overload that starts an instance from a definition Guid with its payload given as an XML
        /// string instead of entity objects.
        /// </summary>
        bool CreateProcessInstance(System.Guid UserID, System.Guid TheProcessDefinitionID, string XMLMessage);
        /// <summary>
        /// Overload taking the definition Guid plus a DELBPMEntityList of objects, instead of a
        /// prepared DELProcessInstance as in the first overload.
        /// </summary>
        bool CreateProcessInstance(System.Guid UserID, System.Guid TheProcessDefinitionID, DELBPMEntityList TheObjectList);

        /// <summary>
        /// Overload that ties the new instance to one DEItemMaster2 business object.
        /// </summary>
        bool CreateProcessInstance(System.Guid UserID, System.Guid TheProcessDefinitionID, DEItemMaster2 TheTargetBO);
        /// <summary>
        /// Activate, Suspend, Resume, Complete and Abort each take only the user and the instance
        /// Guid.
        /// </summary>
        bool ActivateProcessInstance(System.Guid UserID, System.Guid TheProcessInstanceID);
        bool SuspendProcessInstance(System.Guid UserID, System.Guid TheProcessInstanceID);
        /// <summary>
        /// The first parameter is spelled UserId here, unlike UserID elsewhere; this matters to
        /// callers using named arguments, since C# matches those by exact name.
        /// </summary>
        bool ResumeProcessInstance(System.Guid UserId, System.Guid TheProcessInstanceID);
        bool CompleteProcessInstance(System.Guid UserID, System.Guid TheProcessInstanceID);
        bool AbortProcessInstance(System.Guid UserID, System.Guid TheProcessInstanceID);
        /// <summary>
        /// Takes a DELProcessInsProperty, whereas SetProcessInstance below takes the whole
        /// DELProcessInstance.
        /// </summary>
        bool SetProcessInsProperty(System.Guid UserID, DELProcessInsProperty TheProcessInsProperty);
        bool SetProcessInstance(System.Guid UserID, DELProcessInstance TheProcessInstance);
        /// <summary>
        /// Bulk update of changed data instances; errors come back in the ErrorResult Hashtable,
        /// which as an out parameter must be assigned by any implementation before it returns
        /// normally.
        /// </summary>
        bool SetProcessDataInstanceList(System.Guid UserID, DELBPMEntityList TheChangedDataInstanceList, out Hashtable ErrorResult);
        /// <summary>
        /// Single-item form of the bulk update, with the same out ErrorResult.
        /// </summary>
        bool SetProcessDataInstance(System.Guid UserID, DELProcessDataInstance TheChangedDataInstance, out Hashtable ErrorResult);
        /// <summary>
        /// Overload that also passes the operation and the work item that the change belongs to.
        /// </summary>
        bool SetProcessDataInstanceList(System.Guid UserID, DELBPMEntityList TheChangedDataInstanceList, DELRActivityInsOperation TheOperation, DELWorkItem TheWorkItem, out Hashtable ErrorResult);
        /// <summary>
        /// Takes business objects and returns the data instances added for them through
        /// TheAddedDataInstanceList.
        /// </summary>
        bool AddTargetProcessDataInstanceList(System.Guid UserID, DELBPMEntityList TheBusinessObjectList, out DELBPMEntityList TheAddedDataInstanceList);
        /// <summary>
        /// Same in/out shape as AddTargetProcessDataInstanceList.
        /// </summary>
        bool AddReferenceProcessDataInstanceList(System.Guid UserID, DELBPMEntityList TheBusinessObjectList, out DELBPMEntityList TheAddedDataInstanceList); //用于添加上下层关系的BO
        /// <summary>
        /// Takes a process instance Guid and returns its data instances through the out list.
        /// </summary>
        bool CheckProcessDataInstanceList(System.Guid UserID, System.Guid TheProcessInstanceID, out DELBPMEntityList TheDELProcessDataInstanceList);
        //ActivityInstance related
        bool SuspendActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        bool ResumeActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        /// <summary>
        /// Reinitiate sits beside suspend, resume, activate, complete and abort, all keyed only by
        /// the activity instance Guid.
        /// </summary>
        bool ReinitiateActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        bool ActivateActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        bool CompleteActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        bool AbortActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID);
        /// <summary>
        /// Takes the whole DELActivityInstance, unlike the neighbouring members that take only a
        /// Guid.
        /// </summary>
        bool SetActivityInstanceProperty(System.Guid UserID, DELActivityInstance TheActivityInstance);

        //WorkItem related
        bool AssignWorkItem(System.Guid UserID, System.Guid TheAssigneeID, DELWorkItem MyDELWorkItem);
        /// <summary>
        /// The work item members from here to AbortWorkItem take the DELWorkItem object rather than
        /// its Guid; only AssignWorkItem also names a target user.
        /// </summary>
        bool UnassignWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool AcceptWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool UnacceptWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool ExecuteWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        /// <summary>
        /// Runs one operation within a given work item, whereas ExecuteOperation below takes the
        /// operation alone.
        /// </summary>
        bool ExecuteOperationInWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem, DELRActivityInsOperation TheOperation);
        bool ExecuteOperation(System.Guid UserID, DELRActivityInsOperation TheOperation);
        bool SuspendWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool ResumeWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool CompleteWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        bool AbortWorkItem(System.Guid UserID, DELWorkItem MyDELWorkItem);
        /// <summary>
        /// Stores an int operation sequence number against a work item Guid.
        /// </summary>
        bool SetLatestDoneOperationSeq(System.Guid UserID, System.Guid TheWorkItemID, int TheLatestDoneOperationSeq);

        //ChangeProposal
        bool CreateChangeProposalOrder(System.Guid UserID, DELChangeProposalOrder TheNewDELOrder);
        /// <summary>
        /// Updates an order of the same DELChangeProposalOrder type that CreateChangeProposalOrder
        /// creates.
        /// </summary>
        bool SetChangeProposalOrder(System.Guid UserID, DELChangeProposalOrder TheDELOrder);

        //创始信息接口定义
        bool RemarkInstance(System.Guid UserID, DELRemark MyRemark);
        /// <summary>
        /// Create and Modify take a DELRemark, as RemarkInstance does, while DelRemark takes only
        /// the remark Guid.
        /// </summary>
        bool CreateRemark(System.Guid UserID, DELRemark TheRemark);
        bool ModifyRemark(System.Guid UserID, DELRemark TheRemark);
        bool DelRemark(System.Guid UserID, System.Guid TheRemarkID);

        //ProcessDef
        bool GetProcessDefProperty(System.Guid UserID, System.Guid TheProcessDefinitionID, out DELProcessDefProperty TheProcessDefProperty);

        //查询接口定义

        //得到某类型的模板
        DELBPMEntityList GetTemplateList(string UserLogID, string dataClass);
        /// <summary>
        /// Overload keyed by a string UserLogID instead of a user Guid, with the changes in a
        /// Hashtable and the target named by process and activity instance Guids.
        /// </summary>
        bool SetProcessDataInstanceList(string UserLogID, System.Collections.Hashtable TheChangedDataInstanceList, System.Guid ProcessInsID, System.Guid ActivityInsID);
        /// <summary>
        /// Returns void, unlike most members here, and names the definition by string instead of
        /// Guid.
        /// </summary>
        void StartProcess(string UserLogID, string ProcessDefName, string ProcessInsName, string FormId, string FormNum);
        bool GetProcessDefPropertyList(System.Guid UserID, out DELBPMEntityList MyProcessDefPropertyList);
        /// <summary>
        /// Overload that also takes an ArrayList of object info and an operation type string.
        /// </summary>
        bool GetProcessDefPropertyList(System.Guid UserID, System.Collections.ArrayList objectInfoList, string oprType, out DELBPMEntityList MyProcessDefPropertyList);
        bool GetProcessInstanceList(System.Guid UserID, out DELBPMEntityList MyProcessInstanceList);
        /// <summary>
        /// Finds one data instance by process instance Guid and data name; the overload below adds
        /// an int TheSubID.
        /// </summary>
        bool GetProcessDataInstance(System.Guid UserID, System.Guid TheProcessInstanceID, string TheProcessDataInstanceName, out DELProcessDataInstance TheProcessDataInstance);
        bool GetProcessDataInstance(System.Guid UserID, System.Guid TheProcessInstanceID, string TheProcessDataInstanceName, int TheSubID, out DELProcessDataInstance TheProcessDataInstance);
        /// <summary>
        /// Returns the process instances linked to an object Oid and revision; the overload below
        /// omits the revision.
        /// </summary>
        System.Collections.ArrayList GetProcessInstanceListByObject(System.Guid objectOid, int revNum);
        System.Collections.ArrayList GetProcessInstanceListByObject(System.Guid objectOid);
        /// <summary>
        /// Both overloads take two trailing bool flags; the second takes an operation instead of an
        /// instance Guid.
        /// </summary>
        bool GetProcessDataInstanceList(System.Guid UserID, System.Guid TheProcessInstanceID, out DELBPMEntityList MyProcessDataInstanceList, bool includeData,
            bool includeObjType);
        bool GetProcessDataInstanceList(System.Guid UserID, DELRActivityInsOperation TheOperation, out DELBPMEntityList TheProcessDataInstanceList, bool includeData,
            bool includeObjType);
        bool GetProcessInsPropertyList(System.Guid UserID, out DELBPMEntityList MyProcessInsPropertyList);
        bool GetProcessInsProperty(System.Guid UserID, System.Guid TheProcessInstanceID, out DELProcessInsProperty TheDELProcessInsProperty);

        bool GetProcessInsPropertyListByUser(System.Guid UserID, out DELBPMEntityList MyProcessInsPropertyList, bool isNeedProcessMonitor, bool isNeedActivityMonitor);		//如果是流程监控者，显示流程实例
        /// <summary>
        /// Two single-instance lookups, FromRunning and FromAll, with the same in and out types.
        /// </summary>
        bool GetOneProcessInstanceFromRunning(System.Guid UserID, System.Guid TheProcessInstanceID, out DELProcessInstance TheDELProcessInstance);
        bool GetOneProcessInstanceFromAll(System.Guid UserID, System.Guid TheProcessInstanceID, out DELProcessInstance TheDELProcessInstance);
        /// <summary>
        /// Hands a DELProcessInstance back from a definition Guid instead of taking one in as
        /// CreateProcessInstance does.
        /// </summary>
        bool ToCreateProcessInstance(System.Guid UserID, System.Guid TheProcessDefinitionID, out DELProcessInstance TheDELProcessInstance);

        //判断同名流程实例
        bool GetProcessInstanceByName(System.Guid UserID, string TheProcessInstnceName, out DELProcessInstance TheDELProcessInstance);
        /// <summary>
        /// Takes no user, only the name and an instance Oid.
        /// </summary>
        bool IsProcessInstanceNameInDB(string TheProcessInstnceName, System.Guid TheProcessInstnceOid);

        //ActivityInstance related
        bool GetActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID, out DELActivityInstance TheActivityInstance);
        /// <summary>
        /// Overload adding a ProcessSate string, spelled as shown.
        /// </summary>
        bool GetActivityInstance(System.Guid UserID, System.Guid TheActivityInstanceID, out DELActivityInstance TheActivityInstance, string ProcessSate);
        /// <summary>
        /// onlyProperty is a bool passed alongside the process instance Guid.
        /// </summary>
        bool GetActivityInstancesList(System.Guid UserID, System.Guid TheProcessInstanceID, out DELBPMEntityList TheActivityInstanceList, bool onlyProperty);

        //work item related
        bool GetWorkItemListByUser(System.Guid UserID, string TheWorkItemState, out DELBPMEntityList MyWorkItemList);
        /// <summary>
        /// Same inputs as GetWorkItemListByUser plus a process instance Guid.
        /// </summary>
        bool GetWorkItemListByUserProcess(System.Guid UserID, string TheWorkItemState, out DELBPMEntityList MyWorkItemList, System.Guid ProcessInsID);//for business viewer,process manager
        /// <summary>
        /// isAll is a bool passed with the activity instance Guid.
        /// </summary>
        bool GetWorkItemList(System.Guid UserID, System.Guid TheActivityInstanceID, out DELBPMEntityList TheWorkItemList, bool isAll);

        //得到流程实例里所有的工作
        DELBPMEntityList GetWorkItemList(System.Guid UserID, System.Guid TheProcessInstanceID);

        //得到指定Oid的工作
        bool GetWorkItemByOid(System.Guid workItemOid, out DELWorkItem TheWorkItem);

        /// <summary>
        /// Hands its rule list back through an out parameter; SaveProcessRuleInstance below takes a
        /// list of the same type.
        /// </summary>
        bool CreateProcessRuleInstance(System.Guid UserID, DELProcessInstance TheDELProcessInstance, out DELBPMEntityList TheProcessRulelst);
        bool SaveProcessRuleInstance(System.Guid UserID, DELBPMEntityList TheProcessRulelst);
        bool GetOperation(System.Guid UserID, System.Guid TheOperationID, out DELOperation TheDELOperation);
        bool GetRemarkList(System.Guid UserID, System.Guid TargetEntityID, out DELBPMEntityList TheRemarkList);
        /// <summary>
        /// Returns an int array from a Guid array and an array of ArrayLists;
        /// GetRemarkCntByWorkitem below has the same shape keyed by work item.
        /// </summary>
        int[] GetRemarkCount(System.Guid UserID, Guid[] masterIDs, Guid ProcessInstanceID, System.Collections.ArrayList[] fileIDs);
        int[] GetRemarkCntByWorkitem(System.Guid UserID, Guid[] masterIDs, Guid WorkitemID, System.Collections.ArrayList[] fileIDs);
        bool GetAllRemarkList(System.Guid UserID, System.Guid ProcessInstanceID, out DELBPMEntityList TheRemarkList);
        /// <summary>
        /// RemarkType is passed as an int.
        /// </summary>
        bool GetRemarksByType(System.Guid UserID, Guid ProcessInstanceID, int RemarkType, out DELBPMEntityList TheRemarkList);
        //备注接口定义

        bool GetChangeProposalOrder(System.Guid UserID, System.Guid TheOrderID, out DELChangeProposalOrder TheDELOrder);

        /// <summary>
        /// Takes the query as a string and returns results through an out list.
        /// </summary>
        bool Query(System.Guid UserID, string MyQuery, out DELBPMEntityList MyResultList);
        bool CollectStatistics(System.Guid UserID);


        //id is step instance id
        DELBPMEntityList GetSucceedingStepInstanceList(System.Guid TheStepInstanceID, bool isForAssign);

        bool IsUserInProcessDefOrIns(Guid userOid, out DELBPMEntityList processDefNameList);
        /// <summary>
        /// Add and Del take a whole parameter list and no user Guid.
        /// </summary>
        bool DelParameters(DELBPMEntityList TheParameterList);
        bool AddParameters(DELBPMEntityList TheParameterList);
        String GetProcessDataDefValue(Guid ProcessDataDefID);
        bool DelProcessInstanceInDB( System.Guid UserId, System.Guid processOid );

        /// <summary>
        /// Takes the reassigned user as a DEUser from the NewResponsibility namespace rather than
        /// as a Guid.
        /// </summary>
        bool ReAssignActorInActivity( DELActivityInstance theActivityInstance, Selleno.DraveLio.DEL.Admin.NewResponsibility.DEUser ReAssigner );
        DELRGroupDataList GetGroupDatas(System.Guid GroupID);
        ArrayList GetGroupObjTypes(System.Guid GroupID);
        DELBPMEntityList GetFutureActivityList(System.Guid UserID);
        DELBPMEntityList GetFutureActivityList(System.Guid UserID, System.Guid ProcessInsID);
        DELBPMEntityList GetFinishedActivityList(System.Guid UserID);
        DELBPMEntityList GetFinishedActivityList(System.Guid UserID, System.Guid ProcessInsID);
        /// <summary>
        /// Returns void and takes the new user's type as an int and name as a string.
        /// </summary>
        void AlterActivityActor(System.Guid ProcessInstanceID, System.Guid OldRoleID, System.Guid NewUserID, int NewUserType, string NewUserName);

        bool IsOperationUsed(System.Guid TheOperationID);

        //根据user的oid检索合适的流程实例（状态），流程实例（名字），
        ArrayList GetActivityListByActor(System.Guid userID,string processState,string processName);

        /// <summary>
        /// Overload returning a list of instances for the name, where the earlier overload returns
        /// one DELProcessInstance.
        /// </summary>
        bool GetProcessInstanceByName(System.Guid UserID, string TheProcessInstnceName, out DELBPMEntityList TheDELProcessInstanceList);

        bool CreateWorkDevolveInfo(System.Guid UserID, DELWorkDevolveInfo TheWorkDevolveInfo);
        bool DelWorkDevolveInfo(System.Guid UserID, System.Guid TheWorkDevolveInfoID);
        /// <summary>
        /// The new state is passed as a string.
        /// </summary>
        bool UpdateWorkDevolveInfoState( System.Guid TheID, string TheNewState );
        /// <summary>
        /// The state filter is a string, as in UpdateWorkDevolveInfoState.
        /// </summary>
        bool GetWorkDevolveInfoListByMonitorAndState( System.Guid TheMonitorID, string state, out DELBPMEntityList TheWorkDevolveInfoList
            );
        //当转交工作者是自己，按移交者arrangee和workitem的状态查找wdr
        bool GetWorkDevolveInfoListByApplicantID( System.Guid TheApplicantID, out DELBPMEntityList TheWorkDevolveInfoList
            );

        bool GetWorkDevolveInfoListByMonitorID(System.Guid TheMonitorID, out DELBPMEntityList TheWorkDevolveInfoList);

        //WorkDevolve Rule接口
        bool CreateRule(DELWorkDevolveRule theRule);
        /// <summary>
        /// DeleteRule takes only the rule Guid, while CreateRule and UpdateRule take the whole
        /// DELWorkDevolveRule.
        /// </summary>
        bool DeleteRule(Guid ruleID );
        bool UpdateRule(DELWorkDevolveRule theRule);
        /// <summary>
        /// The new rule state is a string.
        /// </summary>
        bool UpdateRuleState( Guid ruleID, string newState );
        /// <summary>
        /// Lists rules by monitor, by candidate, or all, each returned through the out list.
        /// </summary>
        bool GetRuleListByMonitorID(Guid monitorID, out DELBPMEntityList list);
        bool GetRuleListByCandidateID(Guid candidateID, out DELBPMEntityList list);
        bool GetRuleListAll(out DELBPMEntityList list);

        //ruleMonitor
        //规则监控者管理表
        bool CreateRuleMonitor( DELRuleMonitor rm );
        /// <summary>
        /// Removes a rule monitor by its Guid.
        /// </summary>
        bool DeleteRuleMonitor(Guid ID  );
        bool GetRuleMonitorList( out DELBPMEntityList list );
        //检索当前的活动中actor的角色是userOid的制定者的流程定义信息
        bool GetProcessDefIDListByUserID(System.Guid userOid,out System.Collections.Hashtable ht);
        /// <summary>
        /// Takes the actor's Oid and name together with the work item Guid.
        /// </summary>
        bool UpdateWorkItemActor(System.Guid userOid,string userName,System.Guid workItemID);
        /// <summary>
        /// The four remark queries return a DataSet keyed by process, business object, activity or
        /// work item.
        /// </summary>
        System.Data.DataSet GetALLRemarkByProcess( Guid processID );
        System.Data.DataSet GetALLRemarkByBizObject( Guid objectID ); 
        System.Data.DataSet GetALLRemarkByActivity( Guid activityID );
        System.Data.DataSet GetALLRemarkByWorkitem( Guid workitemID );
        /// <summary>
        /// Takes a user Guid and a process instance Guid.
        /// </summary>
        bool IsProcessMonitor(System.Guid UserID,Guid ProcessInsID);

        //流程分类管理
        DELBPMEntityList GetAllProcessClasses();
        /// <summary>
        /// Create and Modify take a DELProcessClass; Del takes only its Guid.
        /// </summary>
        bool CreateOneProcessClass(DELProcessClass processClass);
        bool ModifyOneProcessClass(DELProcessClass processClass);
        bool DelOneProcessClass( Guid ProcessClassID );
        /// <summary>
        /// Names both the old and new class Guids with the definition Guid.
        /// </summary>
        bool MoveProcessBetweenClass( Guid ProcessDefID, Guid OldClassID, Guid NewClassID );

        //活动实例授权用户相关方法
        DELBPMEntityList GetActivityInsAutho(System.Guid TheActivityInstanceID);
        /// <summary>
        /// Both take a Hashtable; its layout is not declared by this contract.
        /// </summary>
        bool UpdateAtivitityInsAuthoCol(System.Collections.Hashtable UpdateList);
        bool InsertActiviyInsAutho(System.Collections.Hashtable InsertList);

        //根据工作项的OID获得相关流程的名字和活动的名字
        ArrayList GetProNameAndActDur(ArrayList TheWorkItemIDList);
    }
}
