/*
 * Handler type for the property control's argument-free OpeningChildDialog event.
 */
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComVisible(false)]
	public delegate void _IacPropCtrlEvents_OpeningChildDialogEventHandler();
}
