using System;
using System.Collections;
using Selleno.DraveLio.DEL.Resource;

namespace Selleno.DraveLio.Common.Interface.Resource
{
    /// <summary>
    /// 单位组，单位组接口
    /// </summary>
    public interface IUnit
    {
        /// <summary>
        /// 创建单位组
        /// </summary>
        /// <param name="userID"></param>
        /// <param name="group"></param>
        void CreateGroup(Guid userID, DEUnitGroup group);

        /// <summary>
        /// 创建单位
        /// </summary>
        /// <param name="userID"></param>
        /// <param name="unit"></param>
        void CreateUnit(Guid userID, DEUnit unit);

        /// <summary>
        /// 修改单位组
        /// </summary>
        /// <param name="userID"></param>
        /// <param name="group"></param>
        void ModifyGroup(Guid userID, DEUnitGroup group);

        /// <summary>
        /// 删除单位组
        /// </summary>
        /// <param name="userID"></param>
        /// <param name="groupID"></param>
        void DeleteGroup(Guid userID, Guid groupID);

        /// <summary>
        /// 修改单位
        /// </summary>
        /// <param name="ds"></param>
        void ModifyUnit(DEResourceSet ds);
        /// <summary>
        /// A second update path taking a resource set, alongside ModifyUnit(DEResourceSet) and
        /// ModifyUnit(DEUnit). All three carry no user id, unlike the group methods, so any
        /// per-user check cannot rely on an argument here. Which units a set may hold is decided by
        /// the implementation, not by this contract.
        /// </summary>
        void ModifyMyUnit(DEResourceSet ds);

        /// <summary>
        /// 通过组ID获得单位ID列表
        /// </summary>
        /// <param name="groupID"></param>
        /// <returns></returns>
        ArrayList GetGroupUnit(Guid groupID);

        /// <summary>
        /// 通过组ID获得单位值集
        /// </summary>
        /// <param name="userID"></param>
        /// <param name="groupID"></param>
        /// <returns></returns>
        DEResourceSet GetUnitSetByGroupID(Guid userID, Guid groupID);

        /// <summary>
        /// 获得单位换算关系
        /// </summary>
        /// <param name="unitNameA"></param>
        /// <param name="unitNameB"></param>
        /// <returns></returns>
        double GetUnitConversion(string unitNameA, string unitNameB);

        /// <summary>
        /// 获得全部单位组
        /// </summary>
        /// <returns></returns>
        DEResourceList GetAllUnitGroup();

        /// <summary>
        /// 获得单位组对象
        /// </summary>
        /// <param name="groupID"></param>
        /// <returns></returns>
        DEUnitGroup GetUnitGroup(Guid groupID);

        /// <summary>
        /// 通过单位组名字获取单位组ID
        /// </summary>
        /// <param name="GroupName"></param>
        /// <returns></returns>
        Guid GetGroupIDByName(string GroupName);

        /// <summary>
        /// 根据自动计算单位类型原则和数据列表、单位列表接收数据（用于服务端自动计算单位）
        /// </summary>
        /// <param name="myGroupID"></param>
        /// <returns></returns>
        bool AddDataByConversion(Guid myGroupID, ArrayList dataList, ArrayList unitList, out double result, out string unitStandard);

        /// <summary>
        /// 根据Unit类型数据计算相加值，返回一个double值(其中unit1,unit2需要保持同一单位组)
        /// </summary>
        /// <param name="unit1"></param>
        /// <param name="unit2"></param>
        /// <param name="data1"></param>
        /// <param name="data2"></param>
        /// <returns></returns>
        double AddDataByConversion(string unit1, string unit2, double data1, double data2);

        /// <summary>
        /// 根据单位名称获得单位.
        /// </summary>
        /// <returns></returns>
        DEUnit GetUnitByName(string unitName);

        /// <summary>
        /// Overload of ModifyUnit for a single unit object rather than a resource set; overload
        /// resolution picks by argument type, so passing null needs a cast to choose between them.
        /// </summary>
        void ModifyUnit(DEUnit deUnit);

        /// <summary>
        /// Returns the standard unit of a group, the unit that the AddDataByConversion overload
        /// with out parameters reports as unitStandard. Results from GetUnitConversion and
        /// AddDataByConversion are only meaningful for units within one group, as the summary on
        /// the two-unit overload requires.
        /// </summary>
        DEUnit GetStandardUnitByGroupID(Guid groupID);
    }
}
