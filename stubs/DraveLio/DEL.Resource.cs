// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Resource), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Resource
{
    public class DEDefCls { }
    public class DEOuterAttribute { }
    public class DEOuterResource { }
    public class DEOuterTable { }
    public class DEPicture { }
    public class DEResFolder { }
    public class DEResModel { }
    public class DEResObj { }
    public class DEResPrin { }
    public class DEResourceList { }
    public class DEResourceSet { }
    public class DEUnit { }
    public class DEUnitGroup { }
    public enum emResourceType {  }
    public enum emTreeType {  }
}
