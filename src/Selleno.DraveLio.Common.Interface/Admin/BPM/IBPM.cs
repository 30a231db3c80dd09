using System;
using Selleno.DraveLio.DEL.Admin.BPM;
using Selleno.DraveLio.Common.Admin.BPM;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Admin.BPM
{
    /// <summary>
    /// 流程定义管理接口
    /// </summary>
    public interface IBPMAdmin
    {
        /// <summary>
        /// 创建一个新的实体
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheEntityCLSID">实体类型</param>
        /// <param name="NewEntity">客户端传来的新实体</param>
        /// <returns>服务端处理是否成功。</returns>
        bool CreateEntity(Guid UserID, BPMEntityType TheEntityCLSID,
                            DELBPMEntity NewEntity);

        /// <summary>
        /// 检出一个实体
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="EntityID">所要检出的实体的OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool CheckOutEntity(Guid UserID, Guid EntityID);

        /// <summary>
        /// 保存所检出实体的修改
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheEntity">客户端传来的实体对象</param>
        /// <param name="KeepIt">TRUE = 保持实体的编辑状态，FALSE=将实体保存后归还数据库</param>
        /// <returns>服务端处理是否成功</returns>
        bool SaveEntity(Guid UserID, DELBPMEntity TheEntity, bool KeepIt);

        /// <summary>
        /// 将一个客户端传来的新的实体保存在数据库中
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="OldEntity">客户端原来的实体</param>
        /// <param name="NewEntityName">新的实体的名字</param>
        /// <param name="NewEntity">服务端传回的新创建的与客户端新的实体相同的对象</param>
        /// <returns>服务端处理是否成功</returns>
        bool SaveEntityAs(Guid UserID, DELBPMEntity OldEntity,
                                string NewEntityName,
                                out DELBPMEntity NewEntity);

        /// <summary>
        /// 关闭实体
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="EntityID">实体OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool CloseEntity(Guid UserID, Guid EntityID);


        /// <summary>
        /// 删除实体
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="TheEntityCLSID">实体类型</param>
        /// <param name="EntityID">实体OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool DeleteEntity(Guid UserID, BPMEntityType TheEntityCLSID, Guid EntityID);

        /// <summary>
        /// 创建一个带子流程的流程定义
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="TheNewProcessDefinitionDS">客户端传来的新的带子流程的流程定义的DS文件，该DS文件将被创建出来并返回结果给客户端</param>
        /// <returns>服务端处理是否成功</returns>
        bool CreateProcessDefinition(Guid UserID, ProcessDefinitionDS TheNewProcessDefinitionDS);

        /// <summary>
        /// 检出流程定义
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="TheProcessDefinitionID">客户端传来的流程定义的OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool CheckOutProcessDefinition(Guid UserID, Guid TheProcessDefinitionID);

        /// <summary>
        /// 将客户端对一个带子流程定义的修改保存在数据库中。
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheDELProcessDefinitionDS">客户端传来的带修改的带子流程的流程定义的DS文件</param>
        /// <param name="KeepIt">客户端传来的是否经流程定义保持检出状态的参数</param>
        /// <returns>服务端处理是否成功</returns>
        bool SaveProcessDefinition(Guid UserID, ProcessDefinitionDS TheDELProcessDefinitionDS, bool KeepIt);

        /// <summary>
        /// 将一个客户端传来的与数据库中某个已有的流程定义不重名的流程定义保存在数据库中
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheOldProcessDefinitionDS">客户端传来的原流程定义的DS文件</param>
        /// <param name="TheNewProcessDefinitionName">客户端传来的指定的新流程定义的名字</param>
        /// <returns>服务端处理是否成功</returns>
        bool SaveProcessDefinitionAs(Guid UserID, ProcessDefinitionDS TheOldProcessDefinitionDS,
                                            string TheNewProcessDefinitionName);

        /// <summary>
        /// 关闭流程定义
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="ProcessDefinitionID">流程定义OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool CloseProcessDefinition(Guid UserID, Guid ProcessDefinitionID);

        /// <summary>
        /// 删除流程定义
        /// </summary>
        /// <param name="UserID">用户OID</param>
        /// <param name="TheProcessDefinitionID">流程定义OID</param>
        /// <returns>服务端处理是否成功</returns>
        bool DeleteProcessDefinition(Guid UserID, Guid TheProcessDefinitionID);

        /// <summary>
        /// 将数据库中的流程定义以XML格式导出到文件
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheProcessDefinition">要导出的流程定义的对象</param>
        /// <param name="XMLFileName">要保存到的XML格式文件名</param>
        /// <returns></returns>
        bool ExportProcessDefinition(Guid UserID, DELProcessDefinition TheProcessDefinition,
                                        string XMLFileName);

        /// <summary>
        /// 将XML格式的流程定义文件读入到服务端，并在服务端数据库中创建，验证无误后返回到客户端
        /// </summary>
        /// <param name="UserID">客户端的用户OID</param>
        /// <param name="TheProcessDefinition">通过该对象传回客户端</param>
        /// <param name="XMLFileName">要导入的XML格式文件名，为绝对路径</param>
        /// <returns></returns>
        bool ImportProcessDefinition(Guid UserID, DELProcessDefinition TheProcessDefinition,
                                        string XMLFileName);

        #region Proc规则Client端所使用方法
        /// <summary>
        /// 创建新的规则定义:
        /// 1、规则定义的类型为Process,验证类
        /// </summary>
        /// <param name="UserID"></param>
        /// <param name="TheProcessRule"></param>
        /// <returns></returns>
        bool CreateProcessRule(Guid UserID, DELProcessRule TheProcessRule);

        /// <summary>
        /// 根据流程定义ID获取并返回所有与流程定义关联的规则定义
        /// </summary>
        /// <param name="UserID">用户ID</param>
        /// <param name="TheProcessDefinitionID">流程定义ID</param>
        /// <param name="TheAllProcessRuleList">返回的所有规则定义的List</param>
        /// <returns>是否成功返回所有规则定义</returns>
        bool GetAllRulesByProcessDefinitionID(Guid UserID, Guid TheProcessDefinitionID, out ArrayList TheAllProcessRuleList);

        /// <summary>
        /// 根据规则定义ID删除规则定义
        /// </summary>
        /// <param name="UserID">用户ID</param>
        /// <param name="TheProcessRuleID">规则定义ID</param>
        /// <returns>是否成功删除规则定义</returns>
        bool DeleteProcessRuleByOid(Guid UserID, Guid TheProcessRuleID);
        #endregion

        /// <summary>
        /// 流程定义锁定
        /// </summary>
        /// <param name="UserID">用户ID号</param>
        /// <param name="TheProcessDefinitionID">流程定义ID号</param>
        /// <returns></returns>
        bool LockProcessDefinition(Guid UserID, Guid TheProcessDefinitionID);

        /// <summary>
        /// 解锁流程定义
        /// </summary>
        /// <param name="UserID">用户ID号</param>
        /// <param name="TheProcessDefinitionID">流程定义ID号</param>
        /// <returns></returns>
        bool UnlockProcessDefinition(Guid UserID, Guid TheProcessDefinitionID);

        //保存带规则流程定义
        bool SaveProcessDefinition(Guid UserID, ProcessDefinitionDS TheDELProcessDefinitionDS,
            DELBPMEntityList ProcessDefToObjList, DELBPMEntityList groupDataList, DELBPMEntityList groupObjTypeList, DELBPMEntityList grantDefList, DELBPMEntityList operArgsDefList);


        /// <summary>
        /// These lookups return success as a bool and pass the data back through an out parameter,
        /// so callers should test the bool before using the result.
        /// </summary>
        bool GetEntity(Guid UserID, Guid TheEntityID, BPMEntityType TheEntityCLSID,
                                    out DELBPMEntity TheEntity);
        bool GetProcessDefinition(Guid UserID, Guid TheProcessDefinitionID,
                                    out DELProcessDefinition TheProcessDefinition);
        /// <summary>
        /// One overload selects entities by OID list and the other by entity type.
        /// </summary>
        bool GetEntityList(Guid UserID, Guid[] EntityIDList,
                                    out DELBPMEntityList TheEntityList);
        bool GetEntityList(Guid UserID, BPMEntityType TheEntityCLSID,
                                    out DELBPMEntityList TheEntityList);
        /// <summary>
        /// Looks up a calendar OID from its name.
        /// </summary>
        bool GetCalendarID(Guid UserID, string TheCalendarName, out Guid TheCalendarID);
        bool GetDefaultCalendar(Guid UserID, out DELCalendar TheDELCalendar);
        bool GetAllCalendar(Guid UserID, out DELBPMEntityList TheDELCalendarList);

        bool GetProcessDefPropertyList(Guid UserID, out DELBPMEntityList MyProcessDefPropertyList);
        /// <summary>
        /// One overload selects definitions by OID list and the other by a filter string.
        /// </summary>
        bool GetProcessDefinitionList(Guid UserID, Guid[] ProcessDefintionIDList,
                                out DELBPMEntityList TheProcessDefinitionList);
        bool GetProcessDefinitionList(Guid UserID, string FliterString,
                                out DELBPMEntityList TheProcessDefinitionList);
        /// <summary>
        /// 执行流程定义的查询
        /// </summary>
        /// <param name="UserID">执行查询的用户ID</param>
        /// <param name="QueryString">查询的关键字</param>
        /// <returns>是否成功</returns>
        bool ProcessDefintionQuery(Guid UserID, string QueryString);
        /// <summary>
        /// 判断一个状态是不是另一个状态的OWNER，for流程模板
        /// </summary>
        /// <param name="OwnerID">OWNER id</param>
        /// <param name="ProcessID">流程的ID</param>
        /// <returns></returns>
        bool IsThisOwner(Guid OwnerID, Guid ProcessID);
        /// <summary>
        /// Pairs with ModifyOperationWithProcess, which writes back the operation level and
        /// modification type for each process state.
        /// </summary>
        DELBPMEntityList GetAllOperationWithProcess();
        /// <summary>
        /// 修改流程状态所对应的操作级别和修改类型
        /// </summary>
        /// <param name="owpList"></param>
        /// <returns></returns>
        bool ModifyOperationWithProcess(DELBPMEntityList owpList);
        /// <summary>
        /// Sorts the given objects for the named operation into three output lists, fList, oList
        /// and nList.
        /// </summary>
        void CheckProcessMode(ArrayList objectInfoList, string operationType, out ArrayList fList, out ArrayList oList, out ArrayList nList);
        DELBPMEntityList GetAllProcessDefName();
        /// <summary>
        /// TheProcessDefOid is passed with the name, which lets the existence check tell one
        /// definition apart from another.
        /// </summary>
        bool IsProcessDefNameInDB(string TheProcessDefName, Guid TheProcessDefOid);

        /// <summary>
        /// The clone is given the same operation-argument definition list that
        /// SaveProcessDefinition takes with its rules.
        /// </summary>
        bool CloneRActivityOperationDef(Guid UserID, DELBPMEntityList operArgsDefList);
    }


    /// <summary>
    /// 分发消息管理接口
    /// </summary>
    public interface IBPMDistribution
    {
        /// <summary>
        /// 创建分发任务列表
        /// </summary>
        /// <param name="distrList">新建的分发任务列表</param>
        /// <returns></returns>
        bool CreatList(
            ArrayList distrList
            );

        /// <summary>
        /// 更新分发任务列表
        /// </summary>
        /// <param name="distrList">更新的任务分发列表</param>
        /// <returns></returns>
        bool UpdateList(
            ArrayList distrList
            );
        /// <summary>
        /// 获取分发任务列表
        /// </summary>
        /// <param name="contextOid">任务的对象OID</param>
        /// <param name="contextSubOid">消息上下文对象OID</param>
        /// <param name="contextType">消息上下文类型</param>
        /// <param name="takerOid">任务接收者OID</param>
        /// <returns></returns>
        ArrayList GetList(
            Guid contextOid,
            Guid contextSubOid,
            string contextType,
            Guid takerOid
            );

    }
    /// <summary>
    /// 工作流授权接口
    /// </summary>
    public interface IBPMGrant
    {
        //获取是否权限的接口
        #region Access
        bool CanDoOperation(string PermName, string className, DELProcessInfoForCLT processArg);
        /// <summary>
        /// The list overload checks one permission against several class names in a single remote
        /// call.
        /// </summary>
        ArrayList CanDoOperation(string PermName, ArrayList classNames, DELProcessInfoForCLT processArg);
        #endregion

        #region 流程增加的操作：签入、发放、发放新版本


        /// <summary>
        /// Each of these in-process operations returns a list and also fills result, a Hashtable of
        /// per-object outcomes.
        /// </summary>
        ArrayList CheckOutInProcess(ArrayList masterOids, Guid userOid, ArrayList classNames, ArrayList itemTypes, DELProcessInfoForCLT processArg, out Hashtable result);
        /// <summary>
        /// masterOids, itemTypes and classNames are passed as parallel lists, so they need the same
        /// length and order. Note that itemTypes comes before classNames here but after it in the
        /// other two methods.
        /// </summary>
        ArrayList ReleaseInProcess(ArrayList masterOids, Guid userOid, ArrayList itemTypes, ArrayList classNames, string releaseDesc, DELProcessInfoForCLT processArg, out Hashtable result);
        /// <summary>
        /// revLabels runs in parallel with masterOids and supplies the revision label for each new
        /// release.
        /// </summary>
        ArrayList NewReleaseInProcess(ArrayList masterOids, ArrayList revLabels, Guid userOid, ArrayList classNames, ArrayList itemTypes, DELProcessInfoForCLT processArg, out Hashtable result);

        #endregion

    }
    
}
