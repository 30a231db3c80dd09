namespace VIEWGWDLib
{
	using System.Runtime.InteropServices;

	// 
	// This class publicly exposes an event callback method for every source interface method,
	// and wire it up to the backing event delegate in the Primary Interop Assembly's 
	// client control.
	///
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DViewGwdEvents_SinkHelper : _DViewGwdEvents
	{
		// 
		// Event methods to be called by the _DViewGwdEvents_MulticastDelegate
		// compliant with the event callback signature expected by the ActiveX source
		// interface methods.
		///
		public void SRCChange(string a)
		{
			// The null check lets the viewer raise an event with no handler registered; each
			// method calls only the one delegate field named for it.
			if (m_SRCChangeDelegate != null) m_SRCChangeDelegate(a);
		}
		public void FontPathChange(string a)
		{
			if (m_FontPathChangeDelegate != null) m_FontPathChangeDelegate(a);
		}
		public void BWSPathChange(string a)
		{
			if (m_BWSPathChangeDelegate != null) m_BWSPathChangeDelegate(a);
		}
		public void ShowMainToolBarChange(int a)
		{
			if (m_ShowMainToolBarChangeDelegate != null) m_ShowMainToolBarChangeDelegate(a);
		}
		public void ShowMarkupBarChange(int a)
		{
			if (m_ShowMarkupBarChangeDelegate != null) m_ShowMarkupBarChangeDelegate(a);
		}
		public void ShowStatusBarChange(int a)
		{
			if (m_ShowStatusBarChangeDelegate != null) m_ShowStatusBarChangeDelegate(a);
		}
		public void HidePathInfoChange(int a)
		{
			if (m_HidePathInfoChangeDelegate != null) m_HidePathInfoChangeDelegate(a);
		}
		/// <summary>
		/// The four values are handed on unchanged and in the order received.
		/// </summary>
		public void Zoom(double a, double b, double c, double d)
		{
			if (m_ZoomDelegate != null) m_ZoomDelegate(a, b, c, d);
		}
		/// <summary>
		/// This event carries no arguments, so the handler gets none.
		/// </summary>
		public void DblClick()
		{
			if (m_DblClickDelegate != null) m_DblClickDelegate();
		}
		public void ShowScrollBarChange(int a)
		{
			if (m_ShowScrollBarChangeDelegate != null) m_ShowScrollBarChangeDelegate(a);
		}
		/// <summary>
		/// BeginLoadFile and EndLoadFile share an int argument that this class passes through
		/// without checking it.
		/// </summary>
		public void BeginLoadFile(int a)
		{
			if (m_BeginLoadFileDelegate != null) m_BeginLoadFileDelegate(a);
		}
		public void EndLoadFile(int a)
		{
			if (m_EndLoadFileDelegate != null) m_EndLoadFileDelegate(a);
		}
		///
		// Constructor that also initializes the user event delegates.
		///
		internal _DViewGwdEvents_SinkHelper()
		{
			// Every field is reset to empty, so a new sink forwards nothing until handlers are
			// assigned to the public fields below.
			m_dwCookie = 0;
			m_SRCChangeDelegate = null;
			m_FontPathChangeDelegate = null;
			m_BWSPathChangeDelegate = null;
			m_ShowMainToolBarChangeDelegate = null;
			m_ShowMarkupBarChangeDelegate = null;
			m_ShowStatusBarChangeDelegate = null;
			m_HidePathInfoChangeDelegate = null;
			m_ZoomDelegate = null;
			m_DblClickDelegate = null;
			m_ShowScrollBarChangeDelegate = null;
			m_BeginLoadFileDelegate = null;
			m_EndLoadFileDelegate = null;
		}
		/// <summary>
		/// Starts at 0 and is kept apart from the delegate fields; this class reads no other value
		/// into it, so treat it as untouched until whatever registers the sink assigns it.
		/// </summary>
		public int m_dwCookie;
		///
		// Backing event field declarations for each source interface method
		///
		public _DViewGwdEvents_SRCChangeEventHandler m_SRCChangeDelegate;
		/// <summary>
		/// These fields are public and assigned directly, so a handler replaced between the null
		/// check and the call may still run once.
		/// </summary>
		public _DViewGwdEvents_FontPathChangeEventHandler m_FontPathChangeDelegate;
		public _DViewGwdEvents_BWSPathChangeEventHandler m_BWSPathChangeDelegate;
		public _DViewGwdEvents_ShowMainToolBarChangeEventHandler m_ShowMainToolBarChangeDelegate;
		public _DViewGwdEvents_ShowMarkupBarChangeEventHandler m_ShowMarkupBarChangeDelegate;
		public _DViewGwdEvents_ShowStatusBarChangeEventHandler m_ShowStatusBarChangeDelegate;
		public _DViewGwdEvents_HidePathInfoChangeEventHandler m_HidePathInfoChangeDelegate;
		public _DViewGwdEvents_ZoomEventHandler m_ZoomDelegate;
		public _DViewGwdEvents_DblClickEventHandler m_DblClickDelegate;
		public _DViewGwdEvents_ShowScrollBarChangeEventHandler m_ShowScrollBarChangeDelegate;
		public _DViewGwdEvents_BeginLoadFileEventHandler m_BeginLoadFileDelegate;
		public _DViewGwdEvents_EndLoadFileEventHandler m_EndLoadFileDelegate;
	}
}
