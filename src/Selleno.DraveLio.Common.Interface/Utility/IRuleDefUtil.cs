using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.DEL.Utility;

namespace Selleno.DraveLio.Common.Interface.Utility
{
	/// <summary>
	/// 规则定义工具
	/// </summary>
	public interface IRuleDefUtil
	{
        /// <summary>
        /// 创建
        /// </summary>
        /// <param name="oper"></param>
        /// <param name="rule"></param>
        void Create(String oper, DERuleDefUtil rule );

        /// <summary>
        /// 修改
        /// </summary>
        /// <param name="oper"></param>
        /// <param name="rule"></param>
        void Modify(String oper, DERuleDefUtil rule );
        
        /// <summary>
        /// 删除
        /// </summary>
        /// <param name="oper"></param>
        /// <param name="ruleOid"></param>
        void Delete(String oper, Guid ruleOid);

        /// <summary>
        /// 获得规则集合
        /// </summary>
        /// <param name="ruleType"></param>
        /// <param name="includTool"></param>
        /// <returns></returns>
        ArrayList GetRules(ConstUtility.RuleDefType ruleType, bool includTool);

        /// <summary>
        /// 获得规则集合
        /// </summary>
        /// <param name="ruleType"></param>
        /// <returns></returns>
        ArrayList GetRules(ConstUtility.RuleDefType ruleType);

        /// <summary>
        /// 获得全部规则集合
        /// </summary>
        /// <param name="compact"></param>
        /// <returns></returns>
        ArrayList GetAllRules(bool compact);
        
        /// <summary>
        /// 获得全部规则字符串
        /// </summary>
        /// <param name="ruleOid"></param>
        /// <returns></returns>
        string GetFullRule(Guid ruleOid);

        /// <summary>
        /// 获得特定规则
        /// </summary>
        /// <param name="ruleOid"></param>
        /// <param name="compact"></param>
        /// <returns></returns>
        DERuleDefUtil GetRule(Guid ruleOid, bool compact);

        /// <summary>
        /// 删除迭代文件
        /// </summary>
        /// <param name="iterOid"></param>
        void DeleteObjectFiles(Guid iterOid);
        
        /// <summary>
        /// 保存迭代文件
        /// </summary>
        /// <param name="deObj"></param>
        void SaveObjectFiles(DEObjectAttachFile deObj);

        /// <summary>
        /// 填充迭代文件
        /// </summary>
        /// <param name="deObj"></param>
        /// <returns></returns>
        DEObjectAttachFile FillObjectFiles(DEObjectAttachFile deObj);
        
        /// <summary>
        /// 获得规则定义信息
        /// </summary>
        /// <param name="ruleOid"></param>
        /// <returns></returns>
        string GetRuleDefineOption(Guid ruleOid);

        /// <summary>
        /// 保存规则信息
        /// </summary>
        /// <param name="option"></param>
        /// <param name="ruleOid"></param>
        void SaveDefineOption(string option, Guid ruleOid);

        /// <summary>
        /// 通过工具名称获得规则列表
        /// </summary>
        /// <param name="toolName"></param>
        /// <returns></returns>
        ArrayList GetRulesByTool(string toolName);

        /// <summary>
        /// 获得可以定义的规则类型
        /// </summary>
        /// <returns></returns>
        ConstUtility.RuleDefType[] GetCanDefineRuleType();
    }
}
