// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Addin), which the tree does not hold:
// only the types and members that 086 and 087 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Addin
{
    public class DEAddinReg { }
}
