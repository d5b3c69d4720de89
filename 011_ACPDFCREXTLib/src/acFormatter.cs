using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The coclass interface: it carries the default interface's GUID, and `new acFormatter()` creates
	/// acFormatterClass.
	/// </summary>
	[ComImport]
	[Guid("C57D77E6-297E-4681-9026-50F4CDCB2603")]
	[CoClass(typeof(acFormatterClass))]
	public interface acFormatter : IacFormatter
	{
	}
}
