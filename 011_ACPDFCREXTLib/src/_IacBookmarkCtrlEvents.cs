using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// The Dispatchable flag alone: the interface is pure dispatch, so the source
	/// calls these members only by DispId.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[Guid("497D7852-6F1F-4501-97A4-1F367DF398E9")]
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IacBookmarkCtrlEvents
	{
		/// <summary>
		/// DoubleClick and SizeToZero are told apart by DispId 1 and 2, not by name.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DoubleClick();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SizeToZero();
	}
}
