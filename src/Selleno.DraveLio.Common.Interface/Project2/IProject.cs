/*
 * Declares operations for a project model in which projects, tasks, assignments (DEAssn) and
 * reports are each addressed by a plmOid. It navigates between tasks and their assignments, sub
 * items and earlier items, and publishes, stops and cancels tasks. It also links tasks and parts,
 * lists projects and tasks as a DataTable or DataSet, imports tasks, and offers a general ProjExec
 * entry point. Most members take the PLM user's Oid first.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.UIL.Common;
using Selleno.DraveLio.DEL.Project2;
using Selleno.DraveLio.PLT.Workflow;

namespace Selleno.DraveLio.Common.Interface.Project2
{
    public interface IProject
    {
        ArrayList GetMyTaskInfos(Guid plmUserOid, TaskType type);
        DEProject GetProjectByOid(Guid plmUserOid, Guid plmOid);
        DEProject GetProjectByMasterOid(Guid plmUserOid, Guid masterOid);
        DETask GetTaskByOid(Guid plmUserOid, Guid plmOid);
        DEAssn GetAssnByOid(Guid plmUserOid, Guid plmOid);
        DEReport GetReportByOid(Guid plmUserOid, Guid plmOid);
        ArrayList GetSubTasks(Guid plmUserOid, Guid parentOid);
        ArrayList GetBeforTasks(Guid plmUserOid, Guid plmOid);
        DEAssn GetAssnByTaskOid(Guid plmUserOid, Guid plmOid);
        DETask GetTaskByAssnOid(Guid plmUserOid, Guid plmOid);
        ArrayList GetSubAssns(Guid plmUserOid, Guid parentOid);
        ArrayList GetSubReports(Guid plmUserOid, Guid parentOid);
        void TaskPublish(Guid plmUserOid, Guid ioid);
        /// <summary>
        /// Batch overload of TaskPublish: it takes an array of ioids and reports through an out
        /// Hashtable errors, while the single form returns nothing.
        /// </summary>
        void TaskPublish(Guid plmUserOid, Guid[] ioids, out Hashtable errors);
        void TaskStop(Guid plmUserOid, Guid ioid);
        void TaskCancel(Guid plmUserOid, Guid ioid);
        void UpdateSummaryTaskProp(Guid ioid);
        /// <summary>
        /// TaskCreatParts and PartsCreatTask both take a Hashtable rels along with the user.
        /// </summary>
        void TaskCreatParts(Guid plmUserOid, Hashtable rels);
        void PartsCreatTask(Guid plmUserOid, Hashtable rels);
        DataTable GetAllProjects(Guid plmUserOid, ProjectListType projType);
        DataTable GetAllTasks(Guid plmUserOid, Hashtable attrvalues);
        ArrayList GetTasksOfProject(Guid plmUserOid, Guid projectId);
        void UpdateAssnValue(Guid plmUserOid, DEAssn assn);
        DETask GetAbstractTask(Guid plmUserOid, Guid projectid, ProjectCmdType type);
        ArrayList GetBeforeAssns(Guid plmUserOid, Guid plmOid);
        DataSet GetAllProjAndTask(Guid plmUserOid, TaskFilter filter);
        ArrayList GetReports(Guid plmUserOid, ReportFilter filter);
        Hashtable ImpProject(ArrayList tasks, ImpArgs args);
        /// <summary>
        /// ProjExec takes and returns object, so callers choose the operation with ExecType and
        /// must cast args and the result to the types that operation uses.
        /// </summary>
        object ProjExec(ExecType type, object args);
    }
}
