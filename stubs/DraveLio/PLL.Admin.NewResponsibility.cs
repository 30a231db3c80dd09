// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.PLL.Admin.NewResponsibility), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.PLL.Admin.NewResponsibility
{
    public class PLMEventLog
    {
        public static dynamic WriteExceptionLog(params object[] args) { return null; }
    }
    public class PLUser
    {
        public static dynamic GetUserOption(params object[] args) { return null; }
        public dynamic GetByLogId(params object[] args) { return null; }
        public dynamic GetUserByOid(params object[] args) { return null; }
        public dynamic GetSignByUserOid(params object[] args) { return null; }
    }
}
