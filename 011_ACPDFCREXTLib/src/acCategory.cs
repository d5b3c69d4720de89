using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acCategory()` creates
	/// acCategoryClass.
	/// </summary>
	[ComImport]
	[Guid("D4F2ADD6-A7A6-4EF6-A19C-E18C51C78B07")]
	[CoClass(typeof(acCategoryClass))]
	public interface acCategory : IacCategory
	{
	}
}
