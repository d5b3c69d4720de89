using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acGridUnitsDlg()` creates
	/// acGridUnitsDlgClass.
	/// </summary>
	[ComImport]
	[Guid("076B9A50-7F09-4579-A190-30AC51EA7838")]
	[CoClass(typeof(acGridUnitsDlgClass))]
	public interface acGridUnitsDlg : IacGridUnitsDlg
	{
	}
}
