// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Admin.BPM), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Admin.BPM
{
    public class DELActivityInstance { }
    public class DELBPMEntity { }
    public class DELBPMEntityList { }
    public class DELCalendar { }
    public class DELChangeProposalOrder { }
    public class DELOperation { }
    public class DELProcessClass { }
    public class DELProcessDataInstance { }
    public class DELProcessDefProperty { }
    public class DELProcessDefinition { }
    public class DELProcessInfoForCLT { }
    public class DELProcessInsProperty { }
    public class DELProcessInstance { }
    public class DELProcessRule { }
    public class DELRActivityInsOperation { }
    public class DELRGroupDataList { }
    public class DELRemark { }
    public class DELRuleMonitor { }
    public class DELWorkDevolveInfo { }
    public class DELWorkDevolveRule { }
    public class DELWorkItem { }
}
