using System;
using System.Linq;
using System.Runtime.InteropServices;
using tagDISPPARAMS = System.Runtime.InteropServices.ComTypes.DISPPARAMS;
using tagEXCEPINFO = System.Runtime.InteropServices.ComTypes.EXCEPINFO;

namespace Ev3DViewerLib
{
    // This class implements the Event interface and provides the means to connect
    // and disconnect from the connection points.
    internal sealed partial class _DEv3DViewerEvents_EventProvider : _DEv3DViewerEvents_Event, IDisposable
    {
        // to keep track of the IConnectionPointContainer object
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        // to keep track of the event sinks that are hooking up with this
        // class
        private System.Collections.ArrayList m_aEventSinkHelpers;

        // to keep track of the IConnectionPoint object associated with
        // the _DEv3DViewerEvents interface
        System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            // get the connection point object associated with the
            // _DEv3DViewerEvents interface
            System.Runtime.InteropServices.ComTypes.IConnectionPoint cp = null;
            // The GUID is kept in a local because FindConnectionPoint takes it by ref.
            Guid tmp = new Guid("715ac80f-7c9c-45f3-96a7-9f1f9e3ce531");
            // A failed lookup surfaces as a COMException, so the code below does not run.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out cp);
            m_ConnectionPoint = cp;

            // create the internal data structure
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        // Constructor - take the passed object (which is the coclass)
        // and query for the connection point container
        public _DEv3DViewerEvents_EventProvider(object pUnk)
        {
            // The cast throws InvalidCastException if the object has no connection point
            // container. The connection point itself is not looked up here, only later in Init.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pUnk;
        }

        // Done with this object - do a little cleanup
        public void Dispose()
        {
            Finalize();
            // Suppressing finalization after the explicit cleanup keeps the garbage collector from
            // running the same cleanup a second time.
            System.GC.SuppressFinalize(this);
        }


    }  // class _DEv3DViewerEvents_EventProvider
}  // namespace
