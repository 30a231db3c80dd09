namespace VIEWGWDLib
{
	internal sealed partial class _DViewGwdEvents_EventProvider
	{
		/// <summary>
		/// Dispose's cleanup: unadvises every sink still joined and drops the connection point.
		/// </summary>
#pragma warning disable 465
		private void Finalize()
#pragma warning restore 465
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null) return;
				foreach (_DViewGwdEvents_SinkHelper sink in m_aEventSinkHelpers)
					m_ConnectionPoint.Unadvise(sink.m_dwCookie);
				m_aEventSinkHelpers.Clear();
				System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
			}
			catch (System.Exception)
			{
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	}
}
