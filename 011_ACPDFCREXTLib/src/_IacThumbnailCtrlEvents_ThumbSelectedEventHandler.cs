/*
 * Handler type for ThumbSelected, which receives the page by value.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacThumbnailCtrlEvents_ThumbSelectedEventHandler([In] int page);
}
