// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Common), which the tree does not hold:
// a namespace that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 import and call nothing from; it exists only through a type; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Common
{
    internal class Marker { }
}
