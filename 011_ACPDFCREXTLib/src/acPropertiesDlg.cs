using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acPropertiesDlg()` creates
	/// acPropertiesDlgClass.
	/// </summary>
	[ComImport]
	[Guid("31BD0563-DEF7-4442-ABC0-E38E3A4CE2B5")]
	[CoClass(typeof(acPropertiesDlgClass))]
	public interface acPropertiesDlg : IacPropertiesDlg
	{
	}
}
