using System;
using System.Data;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.DataModel;

namespace Selleno.DraveLio.Common.Interface.Admin.DataModel
{
	/// <summary>
	/// 数据类型管理模块接口
	/// </summary>
	public interface IDataModel
	{		
		/// <summary>
		/// 刷新所有视图
		/// </summary>
		void UpdateAllViews();

		/// <summary>
		/// 保留数据类型
		/// </summary>
		/// <param name="dm">要保存的数据类型</param>
		void SaveMetaModel(DataSet dm);

		/// <summary>
		/// 保存方案数据类型
		/// </summary>
		/// <param name="dm">要保存的方案数据类型</param>
		void SaveSchemaMetaModel(DataSet dm);

		/// <summary>
		/// 获取数据类型
		/// </summary>
		/// <returns>数据类型列表</returns>
		DataSet GetMetaModel(bool withIcon);

		/// <summary>
		/// 获取方案数据类型定义
		/// </summary>
		/// <param name="strClassname">类名</param>
		/// <param name="strType">类型</param>
		/// <param name="schemaOid">方案Oid</param>
		/// <returns>方案数据类型</returns>
		DataSet GetSchemaMetaModel(String strClassname, String strType, Guid schemaOid);
		
		/// <summary>
		/// 获取数据类型图标
		/// </summary>
		/// <returns>Table(ClassName, Icon)</returns>
		DataSet GetClassIcons();

		/// <summary>
		/// 获取数据类型元数据仓库
		/// </summary>
		/// <returns>数据类型元数据仓库</returns>
		IDataModelRepository GetDataModelRepository();
		
		/// <summary>
		/// 判断数据类型是否已经被应用
		/// </summary>
		/// <returns>True表示已应用;False表示未应用好</returns>
		bool IsDMApplied();
		
		/// <summary>
		/// 判断一个数据类型(类，属性，关系 ...)是否含有数据
		/// </summary>
		/// <param name="meta">数据类型</param>
		/// <returns>-1: Internal error; 0 : No data; 1: Have data</returns>
		int ContainData(DEMeta meta);
		
		/// <summary>
		/// 类是否存在
		/// </summary>
		/// <param name="className">类名</param>
		/// <param name="classLabel">类标签</param>
		/// <returns>当类存在时返回True, 否则返回False</returns>
		bool ClassExists(String className, String classLabel);
		
		/// <summary>
		/// 关系是否存在
		/// </summary>
		/// <param name="rltName">关系名</param>
		/// <param name="rltLabel">关系标签</param>
		/// <returns>当关系存在时返回True, 否则返回False</returns>
		bool RelationExists(String rltName, String rltLabel); 
		
		/// <summary>
		/// 获取当前数据模型戳记
		/// </summary>
		/// <returns>当前数据模型戳记</returns>
		ulong GetDMStamp();

		/// <summary>
		/// 获取属性模板
		/// </summary>
		/// <param name="aid">属性OID</param>
		/// <param name="type">模板类型，1：整版打印，2：列表打印，3：格式转换。</param>
		byte[] GetAttrTemplate( Guid aid, int type );

		/// <summary>
		/// 获取属性模板名称
		/// </summary>
		/// <param name="aid">属性OID</param>
		/// <param name="type">模板类型</param>
		string GetAttrTemplateName( Guid aid, int type );

		/// <summary>
		/// 创建模板描述
		/// </summary>
		/// <param name="name">模板名</param>
		/// <param name="type">模板类型</param>
		/// <param name="b">模板数据</param>
		/// <returns>0-失败，其它-成功</returns>
		///<remarks>
		///模板类型：1：整版打印，2：列表打印，3：格式转换
		///</remarks>
		int CreateTemplate( string name, int type, byte[] b );

		/// <summary>
		/// 更新模板数据
		/// </summary>
		/// <param name="name">模板名</param>
		/// <param name="b">模板数据</param>
		void UpdateTemplate( string name, byte[] b );

		/// <summary>
		/// 删除模板信息。
		/// </summary>
		/// <param name="name">模板名称</param>
		/// <param name="type">模板类型</param>
		void DeleteTemplate(string name, int type);

		/// <summary>
		/// 模板名称是否已经存在。
		/// </summary>
		/// <param name="name">名称</param>
		/// <returns>true：已经存在，false：不存在。</returns>
		bool TemplateExisted(string name);

		/// <summary>
		/// 获取名称表
		/// </summary>
		DataSet GetTemplates( );
		
		/// <summary>
		/// 更新属性模板映射
		/// </summary>
		/// <param name="aid">属性OID</param>
		/// <param name="tid">模板OID</param>
		void UpdateAttrTemplateMap( Guid aid, Guid tid );
		
		/// <summary>
		/// 创建基础包
		/// </summary>
		void CreateFoundationPackage();
		
		/// <summary>
		/// 设置类的关联关系
		/// </summary>
		/// <param name="metaclass">类描述</param>
		/// <param name="associations">关系类OID数组</param>
		void SetAssociation( DEMetaClass metaclass, Guid[] associations );

		/// <summary>
		/// 获取类的关联关系
		/// </summary>
		/// <param name="metaclass">类描述</param>
		Guid[] GetAssociation(DEMetaClass metaclass);

		/// <summary>
		/// 设置关联关系的序列
		/// </summary>
		/// <param name="sequence">关联关系</param>
		void SetAssociationSequence(DEAssociationSequence sequence);

		/// <summary>
		/// 获取类的关联关系
		/// </summary>
		/// <param name="sequence">AssociationSequence型</param>
		/// <returns>DEAssociationSequence型</returns>
		DEAssociationSequence GetAssociationSequence(DEAssociationSequence sequence);

		/// <summary>
		/// 删除关系属性继承规则
		/// </summary>
		/// <param name="rid">关系OID</param>
		void DeleteRelationAttrMap(Guid rid);

		/// <summary>
		/// 追加关系属性继承规则
		/// </summary>
		/// <param name="rid">关系ID</param>
		/// <param name="right">右继承属性ID</param>
		/// <param name="left">左继承属性ID</param>
		/// <param name="op">继承方式</param>
		void AppendRelationAttrMap(Guid rid, Guid right, Guid left, int op);
		
		/// <summary>
		/// 获取关系继承规则
		/// </summary>
		/// <param name="rid">关系逻辑类型OID</param>
		/// <returns>关系继承规则</returns>
		Hashtable GetRelationAttrMap(Guid rid);
		
		/// <summary>
		/// 删除关系属性继承规则
		/// </summary>
		/// <param name="relation">关系框架类名</param>
		void DeleteRelationAttrMap(String relation);
		
		/// <summary>
		/// 获取关系继承规则
		/// </summary>
		/// <param name="relation">关系框架类名</param>
		/// <returns>关系继承规则</returns>
		ArrayList GetRelationAttrMap(String relation);
		
		/// <summary>
		/// 追加关系属性继承规则
		/// </summary>
		/// <param name="map">继承规则</param>
		void AppendRelationAttrMap(ArrayList map);
		
		/// <summary>
		/// 删除引用
		/// </summary>
		/// <param name="referencingClass">引用类类名</param>
		void DeleteReferences(Guid referencingClass);
		
		/// <summary>
		/// 删除引用
		/// </summary>
		/// <param name="referencingClass">引用类OID</param>
		/// <param name="referencingAttr">引用类属性ID</param>
		void DeleteReference(Guid referencingClass, Guid referencingAttr);

		/// <summary>
		/// 获取引用列表
		/// </summary>
		/// <param name="referencingClass">引用类类名</param>
		ArrayList GetReferences(Guid referencingClass);

		/// <summary>
		/// 保存引用关系
		/// 先删除参考类在引用类中的关系，然后再批量插入。
		/// </summary>
		/// <param name="reference">引用：引用类OID，引用类属性OID，引用类名（若不为空则参考类关系抛出异常），引用属性名，参考类OID，参考类属性OID</param>
		void AppendReference( DEReference[] reference);

		/// <summary>
		/// 获取预定义的展现模式
		/// </summary>
		/// <param name="cls">类型</param>
		/// <remarks>如果类的展现模式未定义，则15属性为默认；默认模式、15、20、10依次寻找最小容器。如果没有则抛出异常。</remarks>
		DEDisplayScenario GetDisplayScenario( DEMetaClass cls );
		
		/// <summary>
		/// 保存类展现模式
		/// </summary>
		/// <param name="cls">类</param>
		/// <param name="scenario">内部属性</param>
		void SaveDisplayScenario( DEMetaClass cls, DEDisplayScenario scenario );

		/// <summary>
		/// 获取类的UK属性列表
		/// </summary>
		/// <param name="classOid">类Oid</param>
		/// <returns>获取类的UK属性列表</returns>
		DEUniqueKeyFields[] GetUniqueKeyFieldsOfClass(Guid classOid);

		/// <summary>
		/// 追加UK属性
		/// </summary>
		/// <param name="metaclass">类定义</param>
		/// <param name="keyfields"> UK属性Oid 列表</param>
		void AppendUniqueKeyFields( DEMetaClass metaclass, DEUniqueKeyFields[] keyfields );

		/// <summary>
		/// 检查数据模型
		/// </summary>
		string[] CheckDataModel();

		/// <summary>
		/// 获取文档模板定义
		/// </summary>
		/// <param name="clsName">类名</param>
		/// <param name="recursive">指定是否搜索父类</param>
		ArrayList GetDocTempletLst(String clsName, bool recursive );

		/// <summary>
		/// 创建文档模板
		/// </summary>
		/// <param name="detemplet">文档模板</param>
		void CreateDocTemplet(DEMetaDocTemplet detemplet);

		/// <summary>
		/// 修改文档模板
		/// </summary>
		/// <param name="detemplet">文档模板</param>
		void ModifyDocTemplet(DEMetaDocTemplet detemplet);

		/// <summary>
		/// 删除文档模板	
		/// </summary>		
		/// <param name="Oid">文档模板的oid值</param>	
		void DeleteDocTemplet(Guid Oid);

		/// <summary>
		/// 验证重复
		/// </summary>
		/// <param name="relationName">关系名称</param>
		/// <param name="attrNames">属性名称</param>
		/// <returns>按照命名规则重复了返回true，否则false</returns>
		bool HasRepeatRelationData(string relationName, string[] attrNames);

		/// <summary>
		/// 资源管理参数
		/// </summary>
		/// <param name="BusAttrOid">业务字段ID</param>
		/// <returns>参数名,参数值</returns>
		ArrayList GetResParameter(Guid BusAttrOid);
		
		/// <summary>
		/// 获取某个类的资源管理参数
		/// </summary>
		/// <param name="clsName">类名</param>
		/// <returns>参数名,参数值</returns>
		ArrayList GetResParameterByClass(string clsName);

		/// <summary>
		/// 设置资源管理参数
		/// </summary>
		/// <param name="BusAttrOid">业务字段OID</param>
		/// <param name="ResParameterLst">资源管理参数</param>
		void SetResParameter(Guid BusAttrOid,ArrayList ResParameterLst);

		/// <summary>
		/// 删除资源管理参数
		/// </summary>
		/// <param name="BusAttrOid">业务字段OID</param>
		void  DelResParameter(Guid BusAttrOid);

		/// <summary>
		/// 设置数据网格参数
		/// </summary>
		/// <param name="DGAttrOid">数据网格OID</param>
		/// <param name="dedgpara">数据网格参数</param>
		void SetDataGridParameter(Guid DGAttrOid,DEMetaDGParameter dedgpara);

		/// <summary>
		/// 删除数据网格参数
		/// </summary>
		/// <param name="DGAttrOid">数据网格OID</param>
		void DelDataGridParameter(Guid DGAttrOid);

		/// <summary>
		/// 获取某类型的数据网格参数
		/// </summary>
		/// <param name="clsName">类名</param>
		/// <returns>数据网格参数列表</returns>
		ArrayList GetDataGridParameters(string clsName);

		/// <summary>
		/// 获取某个数据网格参数
		/// </summary>
		/// <param name="oid">数据网格OID</param>
		/// <returns>数据网格参数</returns>
		DEMetaDGParameter GetDGParameter(Guid oid);


		/// <summary>
		/// 设置属性绑定的模板列表
		/// </summary>
		/// <param name="attrid">属性OID</param>
		/// <param name="tempset">模板OID列表</param>
		void SetAttrTemplateSet(Guid attrid,ArrayList tempset);
		/// <summary>
		/// 删除属性绑定的模板列表
		/// </summary>
		/// <param name="attrid">属性OID</param>
		void DelAttrTemplateSet(Guid attrid);

		/// <summary>
		/// 获取属性绑定的模板列表
		/// </summary>
		/// <param name="aoid">属性OID</param>
		/// <returns>模板OID列表</returns>
		ArrayList GetAttrTemplateSet(Guid aoid);

		/// <summary>
		/// 查看模板是否被属性绑定
		/// </summary>
		/// <param name="tid">模板OID</param>
		/// <returns>是：true，否：false</returns>
		bool IsExistAttrBindTemplateSet(Guid tid);

		/// <summary>
		/// 查看模板是否被其他属性绑定
		/// </summary>
		/// <param name="tid">模板OID</param>
		/// <returns>是：true，否：false</returns>
		bool IsExistTemplateBindAttr(Guid tid);

		/// <summary>
		/// 获取绑定模板的属性OID列表
		/// </summary>
		/// <param name="tid">模板OID</param>
		/// <returns>属性OID列表</returns>
		ArrayList GetBindTemplateAttrOid(Guid tid);

		/// <summary>
		/// 查看整体类是否存在
		/// </summary>
		/// <param name="clsoid">开放类OID</param>
		/// <returns>是：true，否：false</returns>
		bool IsExistVirtualClass(Guid clsoid);

		/// <summary>
		/// 获取整体类映像表中的所有的开放类OID
		/// </summary>
		ArrayList GetAllVirtualClass();

		/// <summary>
		/// 获取开放类映像信息
		/// </summary>
		/// <param name="clsoid">类OID</param>
		ArrayList GetVirtualClass(Guid clsoid);

		/// <summary>
		/// 设置开放类映像信息
		/// </summary>
		/// <param name="clsoid">开放类OID</param>
		/// <param name="al_vircls">整体类OID列表</param>
		void SetVirtualClass(Guid clsoid,ArrayList al_vircls);

		/// <summary>
		/// 删除整体类信息
		/// </summary>
		/// <param name="clsoid">开放类OID</param>
		void DelVirtualClass(Guid clsoid);

		/// <summary>
		/// 获取整体属性映像表中的所有的Oid
		/// </summary>
		ArrayList GetAllVirtualAttribute();

		/// <summary>
		/// 获取整体属性映像信息
		/// </summary>
		/// <param name="virclsoid">整体类OID</param>
		ArrayList GetVirtualAttribute(Guid virclsoid);

		/// <summary>
		/// 设置整体属性映像信息
		/// </summary>
		/// <param name="virclsoid">整体类OID</param>
		/// <param name="al_virattr">开放属性OID列表</param>
		void SetVirtualAttribute(Guid virclsoid,ArrayList al_virattr);

		/// <summary>
		/// 删除整体属性信息
		/// </summary>
		/// <param name="virclsoid">整体类OID</param>
		void DelVirtualAttribute(Guid virclsoid);

		/// <summary>
		/// 设置方案方文档--导出页面--属性显示
		/// </summary>
		/// <param name="theDisplay">属性显示表模型</param>
		void SetDisplaySchema(DEDisplaySchema theDisplay);

		/// <summary>
		/// 删除方案
		/// </summary>
		/// <param name="schemaoid">方案OID， empty：对所有方案，</param>
		/// <param name="str_name">方案名称， empty：对所有方案，</param>
		/// <param name="i_type">类型（1：方案，2：导出，3：版本比较）</param>
		void DelDisplaySchema(Guid schemaoid, string str_name, int i_type);

		/// <summary>
		/// 删除方案
		/// </summary>
		/// <param name="schemaoid">方案OID， empty：对所有方案</param>
		void DelDisplaySchema(Guid schemaoid);

		/// <summary>
		/// 获取公共方案
		/// </summary>
		/// <param name="i_type">类型（1：方案，2：导出，3：版本比较）</param>
		DEDisplaySchema GetCommonSchema( int i_type);

		/// <summary>
		/// 获取方案按名称
		/// </summary>
		/// <param name="schemaoid">方案OID</param>
		/// <param name="str_name">方案名称</param>
		/// <param name="i_type">类型（1：方案，2：导出，3：版本比较）</param>
		DEDisplaySchema GetSchemaByName(Guid schemaoid, string str_name, int i_type);

		/// <summary>
		/// 获取方案（OID）
		/// </summary>
		/// <param name="schemaoid">方案OID</param>
		ArrayList GetSchemaByOid(Guid schemaoid);

		/// <summary>
		/// 查看类下是否有编码的属性
		/// </summary>
		/// <param name="clsoid">类OID</param>
		/// <returns>真：有编码属性，假：没有编码属性</returns>
		bool HasCodeAttribute(Guid clsoid);

		/// <summary>
		/// 获取编码属性信息
		/// </summary>
		/// <param name="clsoid">类OID</param>
		/// <returns>属性集，格式：ClsOid,CodeAttr,ReferenceAttr,BeMethod,Enabled,IsAttach,Sequence</returns>
		ArrayList GetCodeAttribute(Guid clsoid);

		/// <summary>
		/// 设置编码属性信息
		/// </summary>
		/// <param name="al_codeattr">属性集，格式：ClsOid,CodeAttr,ReferenceAttr,BeMethod,Enabled,IsAttach,Sequence</param>
		void SetCodeAttribute(ArrayList al_codeattr);

		/// <summary>
		/// 删除编码属性信息
		/// </summary>
		/// <param name="clsoid">类OID</param>
		void DelCodeAttribute(Guid clsoid);
	}// end interface IDataModel
}// end namespace Selleno.DraveLio.Common.Interface.Admin.DataModel
