/*
 * Handler type for DeleteSelectedPages; any change to Continue returns to the control.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler([In][Out] ref int Continue);
}
