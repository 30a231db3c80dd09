// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Admin.NewResponsibility), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Admin.NewResponsibility
{
    public class DEAdminMetaPerm { }
    public class DEAdminOperation { }
    public class DEAdminRole { }
    public class DEAdminRoleGrantClaRel { }
    public class DEAdminRoleGrantUser { }
    public class DEAdminRoleTree { }
    public class DEAttributePerm { }
    public class DEFinger { }
    public class DEFuncMetaPerm { }
    public class DEFuncMetaPermTree { }
    public class DEFunctionGrant { }
    public class DEIPGrant { }
    public class DEMetaDataPermCollection { }
    public class DEMetaPerm { }
    public class DEOnlineUser2 { }
    public class DEOrgTree { }
    public class DEOrganization { }
    public class DEPermPolicy { }
    public class DERole { }
    public class DERoleGroup { }
    public class DEUser
    {
        public dynamic Oid;
        public dynamic Name;
        public dynamic LogId;
    }
}
