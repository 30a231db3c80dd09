// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.PLL.Admin.DataModel), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.PLL.Admin.DataModel
{
    public class PLGrantPerm
    {
        public static dynamic CanDoRelationAttribute(params object[] args) { return null; }
        public static dynamic CanDoClassAttribute(params object[] args) { return null; }
    }
}
