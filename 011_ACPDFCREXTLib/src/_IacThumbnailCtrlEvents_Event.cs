using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The .NET face of the control's event source: a handler added here goes to _IacThumbnailCtrlEvents_EventProvider,
	/// which advises a sink on the control's connection point for _IacThumbnailCtrlEvents.
	/// </summary>
	[ComEventInterface(typeof(_IacThumbnailCtrlEvents), typeof(_IacThumbnailCtrlEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _IacThumbnailCtrlEvents_Event
	{
		event _IacThumbnailCtrlEvents_ThumbActivatedEventHandler ThumbActivated;
		event _IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler DeleteSelectedPages;
		event _IacThumbnailCtrlEvents_ThumbSelectedEventHandler ThumbSelected;
	}
}
