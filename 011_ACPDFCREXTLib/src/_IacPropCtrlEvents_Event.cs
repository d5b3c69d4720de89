using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The .NET face of the control's event source: a handler added here goes to _IacPropCtrlEvents_EventProvider,
	/// which advises a sink on the control's connection point for _IacPropCtrlEvents.
	/// </summary>
	[ComEventInterface(typeof(_IacPropCtrlEvents), typeof(_IacPropCtrlEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _IacPropCtrlEvents_Event
	{
		event _IacPropCtrlEvents_OpeningChildDialogEventHandler OpeningChildDialog;
		event _IacPropCtrlEvents_ClosingChildDialogEventHandler ClosingChildDialog;
		event _IacPropCtrlEvents_SelectedObjectChangedEventHandler SelectedObjectChanged;
	}
}
