using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acThumbnailCtrl()` creates
	/// acThumbnailCtrlClass.
	/// </summary>
	[ComImport]
	[Guid("39374D3A-CD4A-4613-B91E-69A0267BF2BF")]
	[CoClass(typeof(acThumbnailCtrlClass))]
	public interface acThumbnailCtrl : IacThumbnailCtrl, _IacThumbnailCtrlEvents_Event
	{
	}
}
