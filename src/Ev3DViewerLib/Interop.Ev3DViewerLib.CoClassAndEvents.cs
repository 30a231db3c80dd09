using System.Runtime.InteropServices;

namespace Ev3DViewerLib
{
	/// <summary>Coclass interface: "new Ev3DViewer()" creates Ev3DViewerClass.</summary>
	[ComImport]
	[CoClass(typeof(Ev3DViewerClass))]
	[Guid("A86437F4-6A77-4AA7-A818-3DAA8C902217")]
	public interface Ev3DViewer : _DEv3DViewer
	{
	}

	/// <summary>The viewer's outgoing interface; the sink helper implements no methods of it, so none are listed.</summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("715AC80F-7C9C-45F3-96A7-9F1F9E3CE531")]
	public interface _DEv3DViewerEvents
	{
	}

	/// <summary>Event interface shared by the coclass and the event provider; neither declares events.</summary>
	[ComVisible(false)]
	[ComEventInterface(typeof(_DEv3DViewerEvents), typeof(_DEv3DViewerEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public interface _DEv3DViewerEvents_Event
	{
	}

	internal sealed partial class _DEv3DViewerEvents_EventProvider
	{
		/// <summary>Dispose's cleanup: unadvises every sink still joined and drops the connection point.</summary>
#pragma warning disable 465
		private void Finalize()
#pragma warning restore 465
		{
			lock (this)
			{
				if (m_ConnectionPoint == null) return;
				try
				{
					foreach (_DEv3DViewerEvents_SinkHelper sink in m_aEventSinkHelpers)
						m_ConnectionPoint.Unadvise(sink.m_dwCookie);
					Marshal.ReleaseComObject(m_ConnectionPoint);
				}
				catch (System.Exception)
				{
				}
				m_aEventSinkHelpers = null;
				m_ConnectionPoint = null;
			}
		}
	}
}
