/*
 * Forwards add and remove on the thumbnail control's ThumbActivated, DeleteSelectedPages and
 * ThumbSelected events to the provider's add_/remove_ methods. Its finalizer tears the connection
 * down with one Unadvise per stored sink helper cookie, then releases the connection point.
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
	internal sealed partial class _IacThumbnailCtrlEvents_EventProvider
	{
		event _IacThumbnailCtrlEvents_ThumbActivatedEventHandler _IacThumbnailCtrlEvents_Event.ThumbActivated
		{
			add { add_ThumbActivated(value); }
			remove { remove_ThumbActivated(value); }
		}

		event _IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler _IacThumbnailCtrlEvents_Event.DeleteSelectedPages
		{
			add { add_DeleteSelectedPages(value); }
			remove { remove_DeleteSelectedPages(value); }
		}

		event _IacThumbnailCtrlEvents_ThumbSelectedEventHandler _IacThumbnailCtrlEvents_Event.ThumbSelected
		{
			add { add_ThumbSelected(value); }
			remove { remove_ThumbSelected(value); }
		}

		~_IacThumbnailCtrlEvents_EventProvider()
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					int count = m_aEventSinkHelpers.Count;
					for (int index = 0; index < count; index++)
					{
						_IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = (_IacThumbnailCtrlEvents_SinkHelper)m_aEventSinkHelpers[index];
						// An Unadvise that throws, for instance on a cookie the control no longer
						// knows, jumps to the empty catch, leaving later sinks advised and both
						// fields set.
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
					}
					System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = m_ConnectionPoint;
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
					// This drops the runtime wrapper's reference to the native connection point;
					// the field was nulled first, so a repeated run sees null and skips this
					// block.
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
