// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Project2), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Project2
{
    public class DEAssn { }
    public class DEReport { }
    public enum ExecType {  }
    public class ImpArgs { }
    public enum ProjectCmdType {  }
    public enum ProjectListType {  }
    public enum ReportFilter {  }
    public enum TaskFilter {  }
    public enum TaskType {  }
}
