/*
 * Handler type for the bookmark control's argument-free SizeToZero event.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacBookmarkCtrlEvents_SizeToZeroEventHandler();
}
