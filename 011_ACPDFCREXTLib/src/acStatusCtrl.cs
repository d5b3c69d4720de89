using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acStatusCtrl()` creates
	/// acStatusCtrlClass.
	/// </summary>
	[ComImport]
	[Guid("837E46DA-E72A-42E5-9D07-B025FE198837")]
	[CoClass(typeof(acStatusCtrlClass))]
	public interface acStatusCtrl : IacStatusCtrl
	{
	}
}
