/*
 * Declares read operations on projects for a PLM user. It lists project infos by ProjectState and
 * fetches a project, its root tasks, process instances and objects. It also reads the available
 * views and a summary built by workflow.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.UIL.Common;
using Selleno.DraveLio.COM.Project;
using Selleno.DraveLio.DEL.Project;
using Selleno.DraveLio.PLT.Workflow;


namespace Selleno.DraveLio.Common.Interface.Project
{
	public interface IProject
	{
        ArrayList GetProjectInfosByState(Guid plmUserOid, ProjectState state);
        DEProject GetProjectById(Guid plmUserOid, Guid projUid, ProjectState state);
        DEProject GetProject(Guid projUid, Guid plmUserOid);
        ArrayList GetRootTaskInfos(Guid projUid, bool recursive, Guid plmUserOid, ProjectState state);
        ArrayList GetProcessInstances(Guid projUid, Guid plmUserOid);
        ArrayList GetObjects(Guid projUid, Guid plmUserOid);
        /// <summary>
        /// Returns nothing directly: the view indexes come back as an int array and the view names
        /// as a string array, both through out parameters.
        /// </summary>
        void GetProjectViews(Guid plmUserOid, out int[] viewIndexs, out string[] viewsNames);
        /// <summary>
        /// GetSummaryByWorkflow returns a DataSet and also outputs a DiffWorkParm array.
        /// </summary>
        DataSet GetSummaryByWorkflow(Guid plmUserOid, Guid projUid, out DiffWorkParm[] parms);
	}
}
