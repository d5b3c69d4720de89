/*
 * Routes handler registration for the property control's three events, through explicit interface
 * events, to the provider's add_/remove_ methods. On finalization it unadvises each stored sink
 * cookie on the connection point and then releases that connection point.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The other half of the provider: the interface's events hand on to the add_/remove_ methods,
	/// and the finalizer (also run by Dispose) unadvises every sink still connected.
	/// </summary>
	internal sealed partial class _IacPropCtrlEvents_EventProvider
	{
		/// <summary>
		/// Implemented explicitly, so these events can be reached only through a
		/// _IacPropCtrlEvents_Event reference.
		/// </summary>
		event _IacPropCtrlEvents_OpeningChildDialogEventHandler _IacPropCtrlEvents_Event.OpeningChildDialog
		{
			add { add_OpeningChildDialog(value); }
			remove { remove_OpeningChildDialog(value); }
		}

		event _IacPropCtrlEvents_ClosingChildDialogEventHandler _IacPropCtrlEvents_Event.ClosingChildDialog
		{
			add { add_ClosingChildDialog(value); }
			remove { remove_ClosingChildDialog(value); }
		}

		event _IacPropCtrlEvents_SelectedObjectChangedEventHandler _IacPropCtrlEvents_Event.SelectedObjectChanged
		{
			add { add_SelectedObjectChanged(value); }
			remove { remove_SelectedObjectChanged(value); }
		}

		~_IacPropCtrlEvents_EventProvider()
		{
			// The lock is the provider object itself, held for the whole teardown.
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					int count = m_aEventSinkHelpers.Count;
					for (int index = 0; index < count; index++)
					{
						_IacPropCtrlEvents_SinkHelper eventSinkHelper = (_IacPropCtrlEvents_SinkHelper)m_aEventSinkHelpers[index];
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
					}
					System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = m_ConnectionPoint;
					// The fields are cleared before the release, so a second run finds
					// m_ConnectionPoint null and skips the teardown.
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
