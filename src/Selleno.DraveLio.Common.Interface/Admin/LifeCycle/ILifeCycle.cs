using System;
using System.Collections;

using Selleno.DraveLio.DEL.Admin.LifeCycle;
using Selleno.DraveLio.DEL.Admin.BizOperation;

namespace Selleno.DraveLio.Common.Interface.Admin.LifeCycle
{
	/// <summary>
	/// 生命周期模块接口
	/// </summary>
	public interface ILifeCycle
	{
		/// <summary>
		/// 保存数据，各种情况都有。
		/// </summary>
		void SaveLifeCycleDef(Guid userOid, DELCModel ds);

		/// <summary>
		/// 删除生命周期
		/// </summary>
		void DeleteLCModel(Guid userOid, Guid lcOid);
		
		/// <summary>
		/// 获取生命周期定义框架
		/// </summary>
		DELCModel GetTableStruture( );
	
		/// <summary>
		/// 获取生命周期概要信息
		/// </summary>
		/// <returns>生命周期的Hashtable，key=Oid,Value=Name</returns>
		Hashtable GetLightAllLCD();

		/// <summary>
		/// 获取所有生命周期定义信息
		/// </summary>
		/// <returns>生命周期列表</returns>
		Hashtable GetAllLifeCycleDef();

		/// <summary>
		/// 获取生命周期详细信息
		/// </summary>
		/// <param name="lcOid">生命周期OID</param>
		/// <returns>生命周期对象</returns>
		DELCModel GetLifeCycleDef( Guid lcOid );

		/// <summary>
		/// 提升阶段
		/// </summary>
		/// <param name="transIns">转换实例</param>
		void PromotePhase(DETransitionIns transIns );

		/// <summary>
		/// 降级阶段
		/// </summary>
		/// <param name="transIns">转换实例</param>
		void DemotePhase(DETransitionIns transIns);

		/// <summary>
		/// 根据过程Iteration过程中的阶段历史
		/// </summary>
		/// <param name="iterationOid">过程版本的OID，目前接口指定为MasterOid的前一次迭代</param>
		/// <returns>Array[P.ID,P.Path,P.Index,P.Name,PT.FromOrToFlags,PT.CheckResult,
		/// PTI.UserName,PTI.CheckTime,PTI.ID,R.Name,PTI.Status]</returns>
		ArrayList GetIterationPhaseHistory(Guid iterationOid);

		/// <summary>
		/// 获取指定迭代修改时间后的转阶段历史，处于审核中，并未真正完成的情况不包括在内
		/// 包含[8]转阶段实例ID
		/// </summary>
		/// <param name="masterOid"> 创建实例 </param>
		/// <returns> ArrayList，有关键字(索引名),包含：
		///  ObjectOid 创建实例
		///  ObjectOid.FirstIterationOid 创建该实例时所依赖的版本
		///  ObjectOid.ClassName 实例类型
		///  ObjectOid.MetaRevision 实例类元版本
		///  ObjectOid.Identifier 实例标识
		///  ObjectOid.CreateDate 实例创建日期
		///  ObjectOid.CreatorId 实例创建者的ID
		///  ObjectOid.CreatorName 实例创建者的名称
		///  ObjectOid.State 实例状态
		///  ObjectOid.Revision 实例修改戳记
		///  ObjectOid.ModifyDate 实例修改时间
		///  ObjectOid.ModifierId 实例修改人
		///  ObjectOid.ModifierName 实例修改人名称
		///  ObjectOid.IterationCount 实例修改计数
		///  ObjectOid.MasterOid 实例主属性
		///  ObjectOid.HistoryOid 实例历史对象
		///  ObjectOid.iterationStamp 实例修改人
		///  Source 转出阶段OID
		///  SourceName 转出阶段名称
		///  Target 转入阶段OID
		///  TargetName 转出阶段名称
		///  Transition 转换规则
		///  Status 执行状态
		///  LifeCycle 依赖的生命周期
		///  LifeCycleName 生命周期的名称
		///  Creator 创建人
		///  CreatorName 创建人的名称
		///  CreateDate 创建时间
		///  Modifier 修改人名称
		///  ModifierName 修改人的名称
		///  ModifyDate 修改时间
		///  MasterOid 实例的OID	
		///  TransitionInsID 转换实例ID
		///  ProcessInsID 关联流程实例ID
		///  ProcessName 流程定义
		///  
		/// </returns>
		ArrayList GetPhaseTransitionInsByMasterOid( Guid masterOid );
		
		/// <summary>
		/// 获取情报处理
		/// </summary>
		ArrayList GetPhaseTransitionProcessInsByMasterOid( Guid masterOid );

		/// <summary>
		/// 判断生命周期是否可修改。
		/// </summary>
		/// <param name="lcmOid">生命周期Oid</param>
		/// <returns>真：可以修改；否则不能修改</returns>
		bool CanModifyLCM(Guid lcmOid);

		/// <summary>
		/// 判断阶段是否可以修改。
		/// </summary>
		/// <param name="phaseOid">阶段Oid</param>
		/// <returns>真：可以修改；否则不能修改</returns>
		bool CanModifyPhaseDef(Guid phaseOid);

		/// <summary>
		/// 判断生命周期在数据库中的存在性
		/// </summary>
		bool IsLcdExist(DELCModel deLCM);

		/// <summary>
		/// 获取除了删除的生命周期对象，其他激活的绑定了类型。
		/// </summary>
		Guid[] GetOtherBindClassOids(Guid excludeLCOid);
	}
}
