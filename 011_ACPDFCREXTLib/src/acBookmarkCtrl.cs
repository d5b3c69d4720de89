using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acBookmarkCtrl()` creates
	/// acBookmarkCtrlClass.
	/// </summary>
	[ComImport]
	[Guid("406DEDFC-2E41-41E0-B01A-5FACE4630CEC")]
	[CoClass(typeof(acBookmarkCtrlClass))]
	public interface acBookmarkCtrl : IacBookmarkCtrl, _IacBookmarkCtrlEvents_Event
	{
	}
}
