// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.COM.Project), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.COM.Project
{
    public class DiffWorkParm { }
    public enum ExecuteState {  }
    public enum ProjectState {  }
}
