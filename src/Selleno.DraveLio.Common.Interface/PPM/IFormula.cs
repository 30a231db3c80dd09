using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.DEL.PPM;

namespace Selleno.DraveLio.Common.Interface.PPM
{
    /// <summary>
	/// IFormula 的摘要说明。
	/// </summary>
	public interface IFormula
	{
        //得到所有定义的计算公式（根据开始时间、产品条件等进行过滤）
        Hashtable GetAllFormula(DEPSOption option, Guid userOid);

        //得到一个公式内所定义的变量
        ArrayList GetVariablesOfOneFormula(DEFormula deFormula, DEPSOption option, Guid userOid);

        //得到一个公式内所定义的条件
        ArrayList GetConditionsOfOneFormula(Guid formulaOid, DEPSOption option, Guid userOid);

        //刷新被公式引用方的缓存数据
        void RefreshCacheCalculateItems(DEPSOption option, Guid userOid);

        //选择计算数据
        ArrayList GetAllCalculateData(DEPSOption option, Guid userOid);

        //根据所选计算数据得到计算公式列表
        int SelectFormula(Hashtable iterationHash, string calculateType, string formulaType, string resultField, DEPSOption option,
            Guid userOid, out ArrayList selectedFormulaList, out string errorMsg);

        //评估各变量得到其取值依据
        ArrayList EvaluateVarValSource(DEFormula deFormula, Hashtable calculateItemIter);

        //评估变量值
        //一、从用户输入得到
        object EvaluateVariableFromUser(DEVariable deVariable);

        //二、从数据表中得到
        int EvaluateVariableFromTable(
            DEVariable deVariable, DEPSOption option, Guid userOid, out DataTable dtResult, out string errorMsg);

        //三、用户使用公式描述器得到（此时公式不能是sql公式）
        object GetCalculateResult(DEFormula deFormula, ArrayList variableList);
	}
}
