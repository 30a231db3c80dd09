/*
 * Exposes a COM 3D viewer control to .NET through runtime-callable wrapper declarations. The
 * runtime creates Ev3DViewerClass from its CLSID and forwards each extern method to the COM
 * object. The object answers these calls through the _DEv3DViewer dispinterface, which matches
 * members by DispId rather than by name or order. Events come from the source interface named in
 * ComSourceInterfaces. The sink helper is the managed object that receives those events, and its
 * cookie field records its subscription.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Ev3DViewerLib
{
	/// <summary>
	/// Hidden from type-library browsing, and given no generated class interface, so COM clients
	/// see only the event interface it implements.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DEv3DViewerEvents_SinkHelper : _DEv3DViewerEvents
	{
		/// <summary>
		/// Public so that code outside the class can store and read the connection value; the
		/// constructor starts it at 0.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Internal, so only this assembly can create sinks.
		/// </summary>
		internal _DEv3DViewerEvents_SinkHelper()
		{
			m_dwCookie = 0;
		}
	}

	/// <summary>
	/// The Guid is the CLSID the runtime uses to create the COM object. The ComSourceInterfaces
	/// string is a null-separated list ended by a double null, here naming a single event
	/// interface. TypeLibType 34 combines FCanCreate and FControl.
	/// </summary>
	[ComImport]
	[Guid("6E1FC2C3-8312-409F-BC94-D0B02D7207C0")]
	[ComSourceInterfaces("Ev3DViewerLib._DEv3DViewerEvents\0\0")]
	[ClassInterface((short)0)]
	[TypeLibType((short)34)]
	public class Ev3DViewerClass : _DEv3DViewer, Ev3DViewer, _DEv3DViewerEvents_Event
	{
		/// <summary>
		/// The body is extern and marked InternalCall, so the runtime routes the call to the
		/// wrapped COM object. DispId 13 must match the interface declaration below, or the call
		/// reaches a different member.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
		public virtual extern void ZoomFit();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
		public virtual extern void EnterZoomRectMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
		public virtual extern void EnterSelectMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(16)]
		public virtual extern void EnterZoomDynamicMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(17)]
		public virtual extern void EnterRotateMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(18)]
		public virtual extern void EnterAutoRotateMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(19)]
		public virtual extern void EnterPanMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
		public virtual extern void EnterMarkMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(21)]
		public virtual extern void ExitMarkMode();

		/// <summary>
		/// The factor is passed as a double to the COM side without any range check here.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(22)]
		public virtual extern void ZoomByFactor(double factor);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(23)]
		public virtual extern void ShowEntityPropertiesDlg();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(24)]
		public virtual extern void ShowInterferenceCheckDlg();

		/// <summary>
		/// The path is marshaled as a BSTR, and a null string is passed as a null BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(25)]
		public virtual extern void OpenMarkFile([MarshalAs(UnmanagedType.BStr)] string sMarkFilePath);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(26)]
		public virtual extern void SaveMarkFile();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(27)]
		public virtual extern void ZoomOut();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(28)]
		public virtual extern void ZoomIn();

		/// <summary>
		/// The COM return value is marshaled back as a managed bool that reports the outcome of the
		/// save.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
		public virtual extern bool SaveMarkFileToLocal([MarshalAs(UnmanagedType.BStr)] string sFilePath);
	}

	/// <summary>
	/// InterfaceType 2 is InterfaceIsIDispatch, so every call goes through IDispatch::Invoke by
	/// DispId. TypeLibType 4096 marks the interface as dispatchable.
	/// </summary>
	[ComImport]
	[TypeLibType((short)4096)]
	[InterfaceType((short)2)]
	[Guid("A86437F4-6A77-4AA7-A818-3DAA8C902217")]
	public interface _DEv3DViewer
	{
		/// <summary>
		/// Each DispId in this interface matches the same-named method in Ev3DViewerClass; changing
		/// one without the other breaks dispatch.
		/// </summary>
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ZoomFit();
		
		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnterZoomRectMode();
		
		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnterSelectMode();
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnterZoomDynamicMode();
		
		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnterRotateMode();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(18)]
		void EnterAutoRotateMode();
		
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(19)]
		void EnterPanMode();
		
		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnterMarkMode();
		
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(21)]
		void ExitMarkMode();
		
		/// <summary>
		/// The order of the MethodImpl and DispId attributes has no effect, because only their
		/// values matter.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(22)]
		void ZoomByFactor(double factor);
		
		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ShowEntityPropertiesDlg();
		
		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ShowInterferenceCheckDlg();
		
		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OpenMarkFile([MarshalAs(UnmanagedType.BStr)] string sMarkFilePath);
		
		[DispId(26)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SaveMarkFile();
		
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(27)]
		void ZoomOut();
		
		[DispId(28)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ZoomIn();
		
		/// <summary>
		/// The same DispId 30 and BSTR marshaling as the class method, so both paths dispatch to
		/// one COM member.
		/// </summary>
		[DispId(30)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SaveMarkFileToLocal([MarshalAs(UnmanagedType.BStr)] string sFilePath);
	}
}
