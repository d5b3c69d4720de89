/*
 * Dispatch-only event interface of the property control. The control calls its three argument-free
 * methods by DispId, and acPropCtrlClass surfaces them as .NET events with the delegate types
 * declared alongside.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	[ComImport]
	[Guid("76238F0F-0D67-4CC3-8FA1-DD0B02854091")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _IacPropCtrlEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void OpeningChildDialog();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ClosingChildDialog();

		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SelectedObjectChanged();
	}
}
