// Stand-in for the Selleno.DraveLio platform (namespace Evvovo.DraveLio.Platform.PLL.Ecms), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Evvovo.DraveLio.Platform.PLL.Ecms
{
    public class PLRule
    {
        public dynamic GetPlmCodeByClsName(params object[] args) { return null; }
    }
}
