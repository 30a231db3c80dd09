// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Environment), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Environment
{
    public class DEBrowser { }
    public class DECabinet { }
    public class DECustomExcepion { }
    public class DEDBServer { }
    public class DEEcmsDBServer { }
    public class DEFileConvertServer { }
    public class DEFileOperRule { }
    public class DEFileServer { }
    public class DEFileType
    {
        public dynamic ElecSignType;
    }
    public class DEIdUniqueRule { }
    public class DELUServer { }
    public class DELogProperty { }
    public class DEProductConfigLog { }
    public class DEProxyRequest { }
    public class DEProxyRequestStep { }
    public class DEProxyServer { }
    public class DERelationsRule { }
    public class DESecurityLog { }
    public class DEServerLog { }
    public class DESystemLog { }
    public class DETool { }
}
