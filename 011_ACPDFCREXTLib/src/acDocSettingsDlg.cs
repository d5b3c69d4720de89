using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acDocSettingsDlg()` creates
	/// acDocSettingsDlgClass.
	/// </summary>
	[ComImport]
	[Guid("9F699AEA-2C30-41C8-BA54-DE89C0E7E3D9")]
	[CoClass(typeof(acDocSettingsDlgClass))]
	public interface acDocSettingsDlg : IacDocSettingsDlg
	{
	}
}
