using System;
using System.Windows.Forms;
using Selleno.DraveLio.DEL.Addin;

namespace Selleno.DraveLio.Common.Interface.Product
{
    /// <summary>
    /// Bom导出插件
    /// </summary>
    public delegate void PLMAddin_BomExport(Guid eventOid, Guid userOid);
}
