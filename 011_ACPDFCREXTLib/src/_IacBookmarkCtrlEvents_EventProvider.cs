using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The other half of the provider: the interface's events hand on to the add_/remove_ methods,
	/// and the finalizer (also run by Dispose) unadvises every sink still connected.
	/// </summary>
	internal sealed partial class _IacBookmarkCtrlEvents_EventProvider
	{
		event _IacBookmarkCtrlEvents_DoubleClickEventHandler _IacBookmarkCtrlEvents_Event.DoubleClick
		{
			add { add_DoubleClick(value); }
			remove { remove_DoubleClick(value); }
		}

		event _IacBookmarkCtrlEvents_SizeToZeroEventHandler _IacBookmarkCtrlEvents_Event.SizeToZero
		{
			add { add_SizeToZero(value); }
			remove { remove_SizeToZero(value); }
		}

		~_IacBookmarkCtrlEvents_EventProvider()
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					int count = m_aEventSinkHelpers.Count;
					for (int index = 0; index < count; index++)
					{
						_IacBookmarkCtrlEvents_SinkHelper eventSinkHelper = (_IacBookmarkCtrlEvents_SinkHelper)m_aEventSinkHelpers[index];
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
					}
					System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = m_ConnectionPoint;
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
					Marshal.ReleaseComObject(connectionPoint);
				}
			}
			catch (Exception)
			{
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

	}
}
