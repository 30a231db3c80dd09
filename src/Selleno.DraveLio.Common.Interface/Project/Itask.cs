/*
 * Declares task and assignment operations for projects: reading and saving task definitions,
 * starting and finishing tasks, reporting progress, and attaching process instances and submitted
 * objects to assignments. It also navigates sub, parent and earlier tasks. Most members locate an
 * assignment by a project Uid, a task id and a wAssignId, together with the acting PLM user. Batch
 * variants take arrays of these identifiers and progress values and report through an out
 * Hashtable result.
 */
using System;
using System.Collections;
using Selleno.DraveLio.UIL.Common;
using Selleno.DraveLio.COM.Project;
using Selleno.DraveLio.DEL.Project;
using Selleno.DraveLio.PLT.Workflow;

namespace Selleno.DraveLio.Common.Interface.Project
{
	public interface ITask
	{
		/// <summary>
		/// SaveTaskDefine returns the saved DETask. GetTaskDefine reads a definition by project and
		/// task alone, while GetTask and GetAssignment also need the assignment id.
		/// </summary>
		DETask SaveTaskDefine(DETask task, Guid plmUserOid);
		DETask GetTaskDefine(Guid projUid, Guid taskId, Guid plmUserOid);
        DETask GetTask(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid);
        DEAssignment GetAssignment(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid);
		bool SetTaskStart(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid);
		/// <summary>
		/// Unlike SetTaskStart, SetTaskFinish also reports through an out Hashtable result besides
		/// its bool return.
		/// </summary>
		bool SetTaskFinish(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid, out Hashtable result);
        /// <summary>
        /// Progress is given as an int percent, decimal actual and remaining work, and an array of
        /// DETimephasedData entries.
        /// </summary>
        bool SetAssignmentPercent(Guid projUid, Guid taskId, Guid wAssignId, int percent, decimal actWork, decimal remWork, DETimephasedData[] timePhasedData, Guid plmUserOid);
        /// <summary>
        /// Batch form of SetAssignmentPercent. Each single argument becomes an array, and the
        /// time-phased data becomes an ArrayList. It returns void and reports through the out
        /// Hashtable result instead of a bool.
        /// </summary>
        void SetAssignmentsPercent(Guid[] projUids, Guid[] taskIds, Guid[] wAssignIds, int[] percents, decimal[] actWorks, decimal[] remWorks, ArrayList lstTimePhasedData, Guid plmUserOid, out Hashtable result);
        /// <summary>
        /// PutInAssignment takes the same progress arguments as SetAssignmentPercent and adds an
        /// out Hashtable result. PutInAssignments is its batch form.
        /// </summary>
        bool PutInAssignment(Guid projUid, Guid taskId, Guid wAssignId, int percent, decimal actWork, decimal remWork, DETimephasedData[] timePhasedData, Guid plmUserOid, out Hashtable result);
        void PutInAssignments(Guid[] projUids, Guid[] taskIds, Guid[] wAssignIds, int[] percents, decimal[] actWorks, decimal[] remWorks, ArrayList lstTimePhasedData, Guid plmUserOid, out Hashtable result);
        /// <summary>
        /// The Add and Remove members for process instances and object items share one shape: the
        /// assignment identifiers, an array of items, the user and an out Hashtable result.
        /// </summary>
        void RemoveAssignmentProcessInstances(Guid projUid, Guid taskId, Guid wAssignId, Guid[] ProcessInstanceOids, Guid plmUserOid, out Hashtable result);
        void AddAssignmentProcessInstances(Guid projUid, Guid taskId, Guid wAssignId, Guid[] ProcessInstanceOids, Guid plmUserOid, out Hashtable result);
        void RemoveAssignmentObjectItems(Guid projUid, Guid taskId, Guid wAssignId, DETaskInstanceSubmission[] objectItems, Guid plmUserOid, out Hashtable result);
        void AddAssignmentObjectItems(Guid projUid, Guid taskId, Guid wAssignId, DETaskInstanceSubmission[] objectItems, Guid plmUserOid, out Hashtable result);
        ArrayList GetSubTaskInfos(Guid projUid, Guid taskId, bool recursive, Guid plmUserOid, ProjectState state);
        ArrayList GetBeforeTaskInfos(Guid projUid, Guid taskId, Guid plmUserOid);
        ArrayList GetMyTaskInfos(Guid plmUserOid, ExecuteState state);
        ArrayList GetMyUpdateTaskInfos(Guid plmUserOid);
        ArrayList GetParentTaskInfos(Guid projUid, Guid taskId, bool recursive, Guid plmUserOid);
        /// <summary>
        /// One overload of GetTaskInfosByTaskId takes a single project Uid with arrays of task and
        /// assignment ids. The other takes an array of project Uids as well.
        /// </summary>
        ArrayList GetTaskInfosByTaskId(Guid projUid, Guid[] taskIds, Guid[] wAssignIds, Guid plmUserOid);
        ArrayList GetTaskInfosByTaskId(Guid[] projUids, Guid[] taskIds, Guid[] wAssignIds, Guid plmUserOid);
        DEAssignment[] GetAssignment(Guid[] projUids, Guid[] taskIds, Guid[] wAssignIds, Guid plmUserOid);
        /// <summary>
        /// IsSubTask and IsSubAssignment take no user Oid, unlike most members here.
        /// </summary>
        bool IsSubTask(Guid projUid, Guid parTaskId, Guid subTaskId);
        bool IsSubAssignment(Guid projUid, Guid parTaskId, Guid wSubAssnId);
        ArrayList GetTaskOfAssignment(Guid projUid, Guid taskUid, Guid wAssnUid, Guid plmUserOid);
        ArrayList GetSubTaskObjects(Guid projUid, Guid taskId, Guid plmUserOid);
        ArrayList GetTaskObjects(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid);
        string[] GetAllClassNames(Guid projUid, Guid taskId);
        /// <summary>
        /// This overload of GetSubTaskObjects also takes a className string. GetAllClassNames
        /// returns class names for the same project and task.
        /// </summary>
        ArrayList GetSubTaskObjects(Guid projUid, Guid taskId, string className, Guid plmUserOid);
        /// <summary>
        /// These lookups find tasks related to a business item by master Oid, optionally narrowed
        /// by a revision number. They return a DETask array rather than an ArrayList.
        /// </summary>
        DETask[] GetRelatedTaskInfosByBizItemMOid(Guid MasterOid);
        DETask[] GetRelatedTaskInfosByBizItemMOidAndRNum(Guid MasterOid, int revNum);
        ArrayList GetSubTaskProcessInstances(Guid projUid, Guid taskId, Guid plmUserOid);
        ArrayList GetTaskProcessInstances(Guid projUid, Guid taskId, Guid wAssignId, Guid plmUserOid);
        ArrayList GetAllTemplateProcess(Guid projUid, Guid taskId);
        /// <summary>
        /// This overload of GetSubTaskProcessInstances also takes a TemplateProcessOid.
        /// </summary>
        ArrayList GetSubTaskProcessInstances(Guid projUid, Guid taskId, Guid TemplateProcessOid, Guid plmUserOid);
        DETask[] GetRelatedTaskInfosByProcessInstanceOid(Guid ProcessInstanceOid);
        ArrayList GetNewTasks(Guid plmUserOid);
        ArrayList GetTimeOutTasks(Guid plmUserOid);
	}
}
