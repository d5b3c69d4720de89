/*
 * Dispatch-only event interface of the thumbnail control, called by DispId. ThumbActivated and
 * DeleteSelectedPages pass Continue by reference, so a handler's value goes back to the control,
 * while ThumbSelected only reports a page.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComImport]
	[Guid("10212EB4-DA3C-4AC0-AECA-EBE447D50442")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _IacThumbnailCtrlEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ThumbActivated([In] int page, [In][Out] ref int Continue);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DeleteSelectedPages([In][Out] ref int Continue);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ThumbSelected([In] int page);
	}
}
