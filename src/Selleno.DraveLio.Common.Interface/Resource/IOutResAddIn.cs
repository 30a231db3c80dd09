/*
 * Declares one plug-in hook: Execute takes an object and an int OperType and returns a bool.
 */
using System;

namespace Selleno.DraveLio.Common.Interface.Resource
{
    public interface IOutResAddIn
    {
        /// <summary>
        /// 该插接件可以自己获得当前操作任务类型，这个OperType可以省去
        /// </summary>
        bool Execute(Object de, int OperType);
    }
}
