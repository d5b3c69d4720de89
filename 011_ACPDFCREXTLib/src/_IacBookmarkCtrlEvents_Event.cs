using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The .NET face of the control's event source: a handler added here goes to _IacBookmarkCtrlEvents_EventProvider,
	/// which advises a sink on the control's connection point for _IacBookmarkCtrlEvents.
	/// </summary>
	[ComEventInterface(typeof(_IacBookmarkCtrlEvents), typeof(_IacBookmarkCtrlEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _IacBookmarkCtrlEvents_Event
	{
		event _IacBookmarkCtrlEvents_DoubleClickEventHandler DoubleClick;
		event _IacBookmarkCtrlEvents_SizeToZeroEventHandler SizeToZero;
	}
}
