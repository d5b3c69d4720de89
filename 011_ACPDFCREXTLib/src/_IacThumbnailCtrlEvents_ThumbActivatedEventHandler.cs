/*
 * Handler type for ThumbActivated: page comes by value, Continue by reference.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacThumbnailCtrlEvents_ThumbActivatedEventHandler([In] int page, [In][Out] ref int Continue);
}
