/*
 * Handler type for the property control's argument-free ClosingChildDialog event.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacPropCtrlEvents_ClosingChildDialogEventHandler();
}
