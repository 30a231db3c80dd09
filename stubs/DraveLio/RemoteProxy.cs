// Stand-in for Selleno.DraveLio.PLL.Common.RemoteProxy, which hands out the remote DraveLio server's objects.
// That server can't be had: each object answers every call with "not found" (null, false, zero) or an empty list.
using System;
using System.Collections;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace Selleno.DraveLio.PLL.Common
{
    public static class RemoteProxy
    {
        public static object GetObject(Type type)
        {
            return new NoServer(type).GetTransparentProxy();
        }

        class NoServer : RealProxy
        {
            public NoServer(Type type) : base(type) { }

            public override IMessage Invoke(IMessage msg)
            {
                IMethodCallMessage call = (IMethodCallMessage)msg;
                Type ret = ((System.Reflection.MethodInfo)call.MethodBase).ReturnType;
                object answer = null;
                if (ret.IsArray) answer = Array.CreateInstance(ret.GetElementType(), 0);
                else if (ret == typeof(ArrayList)) answer = new ArrayList();
                else if (ret.IsValueType && ret != typeof(void)) answer = Activator.CreateInstance(ret);
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }
    }
}
