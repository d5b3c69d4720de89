using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acPropCtrl()` creates
	/// acPropCtrlClass.
	/// </summary>
	[ComImport]
	[Guid("DCDD650D-53E4-467D-AF0E-24FE8DD659B4")]
	[CoClass(typeof(acPropCtrlClass))]
	public interface acPropCtrl : IacPropCtrl, _IacPropCtrlEvents_Event
	{
	}
}
