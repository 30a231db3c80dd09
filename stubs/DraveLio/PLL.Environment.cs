// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.PLL.Environment), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.PLL.Environment
{
    public class PLFileType
    {
        public dynamic GetFileType(params object[] args) { return null; }
    }
    public class PLSystemParam
    {
        public static dynamic ParameterGWDTODWG;
        public static dynamic ParameterRearrangePSOrders;
        public static dynamic ParameterIDCaseSensitive;
        public static dynamic GetServerDate(params object[] args) { return null; }
        public static dynamic ParameterSignTimeFormat;
    }
}
