/*
 * Binds a COM type library for .NET: units-of-measure enums, dual interfaces for a property
 * control, a properties dialog, a status control and a thumbnail control, and ComImport coclasses
 * whose extern members the runtime forwards to the COM object. Each class member keeps the DispId
 * of the matching interface member, so late-bound and vtable calls reach the same method. Classes
 * that name a source interface expose the dispatch events declared elsewhere as .NET events typed
 * by those delegates. No managed state is kept; every call crosses into COM.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ACPDFCREXTLib
{
	/// <summary>
	/// Members take the values 0, 1 and 2 from their declaration order, so reordering them changes
	/// the integers they stand for.
	/// </summary>
	public enum StatusCtrlUnitsOfMeasure
	{
		acStatusCtrlTwips,
		acStatusCtrlMillimeter,
		acStatusCtrlInches
	}

	/// <summary>
	/// The Dual and Dispatchable flags let calls go through the vtable or
	/// through IDispatch by DispId.
	/// </summary>
	[Guid("DCDD650D-53E4-467D-AF0E-24FE8DD659B4")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
	[ComImport]
	public interface IacPropCtrl
	{
		/// <summary>
		/// Returns the COM method's int result unchanged; a late-bound caller reaches it as DispId
		/// 4.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		int Closing();
	}

	/// <summary>
	/// Dialog interface whose window-handle arguments travel as VARIANTs and whose object names
	/// travel as BSTRs.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
	[Guid("31BD0563-DEF7-4442-ABC0-E38E3A4CE2B5")]
	public interface IacPropertiesDlg
	{
		/// <summary>
		/// hWndParent is marshaled as a VARIANT, so the caller passes it boxed in an object rather
		/// than as a typed handle.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		void DoModal([MarshalAs(UnmanagedType.Struct)] object hWndParent);

		/// <summary>
		/// Uses the same VARIANT marshaling of hWndParent as DoModal, under its own DispId 3.
		/// </summary>
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DoModeless([MarshalAs(UnmanagedType.Struct)] object hWndParent);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitObjectList();

		/// <summary>
		/// Name is marshaled as a BSTR, and a null string reaches COM as a null BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		void AddObject([MarshalAs(UnmanagedType.BStr)] string Name);
	}

	/// <summary>
	/// Status control interface; Initialize receives another COM object.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
	[Guid("837E46DA-E72A-42E5-9D07-B025FE198837")]
	public interface IacStatusCtrl
	{
		/// <summary>
		/// The argument crosses as an IDispatch pointer rather than as a VARIANT.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		void Initialize([MarshalAs(UnmanagedType.IDispatch)] object pPDFCreactiveX);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Reset();
	}

	/// <summary>
	/// Thumbnail control interface; pages are plain ints here, as they are in the thumbnail events.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
	[Guid("39374D3A-CD4A-4613-B91E-69A0267BF2BF")]
	[ComImport]
	public interface IacThumbnailCtrl
	{
		/// <summary>
		/// pDispatch crosses as an IDispatch pointer, the same marshaling the status control uses.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		void Initialize([In][MarshalAs(UnmanagedType.IDispatch)] object pDispatch);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		void Reset();

		/// <summary>
		/// page is passed by value as a 32-bit int, and no range check is made before the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		void ScrollPageThumbIntoView([In] int page);

		/// <summary>
		/// DispId 7 follows 3 because DispIds need only match the COM side; they don't have to be
		/// consecutive.
		/// </summary>
		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void RedrawAllThumbs();
	}

	/// <summary>
	/// Has the same member names and values (0, 1, 2) as StatusCtrlUnitsOfMeasure, but it is a
	/// separate type, so a value moves between the two only by a cast.
	/// </summary>
	public enum __MIDL_IacStatusCtrlConst_0001
	{
		acStatusCtrlTwips,
		acStatusCtrlMillimeter,
		acStatusCtrlInches
	}

	/// <summary>
	/// ComSourceInterfaces names the outgoing dispatch interface as a null-separated list ending in
	/// a double null, and its DispIds 1 and 2 back the DoubleClick and SizeToZero events below.
	/// ClassInterface None means no class interface is generated, and new on this ComImport class
	/// creates the COM object registered under the Guid.
	/// </summary>
	[ComSourceInterfaces("ACPDFCREXTLib._IacBookmarkCtrlEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("02CA005A-5208-4455-910A-8F916C878AEA")]
	[ComImport]
	public class acBookmarkCtrlClass : IacBookmarkCtrl, acBookmarkCtrl, _IacBookmarkCtrlEvents_Event
	{
		/// <summary>
		/// pDispatch crosses as an IDispatch pointer, while InitializeV below takes a VARIANT
		/// instead.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.IDispatch)] object pDispatch);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Refresh();

		/// <summary>
		/// Var crosses as a VARIANT, so the caller passes any boxed value, unlike the IDispatch
		/// pointer that Initialize takes.
		/// </summary>
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void InitializeV([In][MarshalAs(UnmanagedType.Struct)] object Var);

		/// <summary>
		/// The handler takes no arguments, matching DoubleClick (DispId 1) on the source interface
		/// named above.
		/// </summary>
		public virtual extern event _IacBookmarkCtrlEvents_DoubleClickEventHandler DoubleClick;

		/// <summary>
		/// Matches SizeToZero, DispId 2, which also takes no arguments.
		/// </summary>
		public virtual extern event _IacBookmarkCtrlEvents_SizeToZeroEventHandler SizeToZero;
	}

	/// <summary>
	/// Add takes a format string and returns a VARIANT, Remove takes an int ID, and IEnumerable
	/// makes the object usable with foreach.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("CE67D948-C7F6-4172-BAAA-EE3B13791220")]
	[ComImport]
	public class acCategoryClass : IacCategory, acCategory, IEnumerable
	{
		/// <summary>
		/// The result comes back as a VARIANT boxed in object, and the COM side decides its runtime
		/// type, so callers check it before casting.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Add([In][MarshalAs(UnmanagedType.BStr)] string strFormatString);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Remove([In] int lFormatID);

		/// <summary>
		/// DispId -4 is the standard DISPID_NEWENUM. The custom marshaler wraps the returned
		/// IEnumVARIANT as an IEnumerator, so foreach walks the COM collection and yields each item
		/// as a VARIANT converted to object.
		/// </summary>
		[DispId(-4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern IEnumerator GetEnumerator();

		/// <summary>
		/// The get_ name together with SpecialName marks this as a property getter, indexed by
		/// lFormatID and reached as DispId 7; its value returns as a VARIANT.
		/// </summary>
		[DispId(7)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object get_Formats([In] int lFormatID);
	}

	/// <summary>
	/// Settings dialog class that new can create; DoModal and Initialize are forwarded by DispId.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("2564493B-2077-420E-B205-54C4ED338B0E")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class acDocSettingsDlgClass : IacDocSettingsDlg, acDocSettingsDlg
	{
		/// <summary>
		/// hWndParent is a VARIANT, as it is in the properties dialog.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void DoModal([MarshalAs(UnmanagedType.Struct)] object hWndParent);

		/// <summary>
		/// pPDFCreactiveX crosses as an IDispatch pointer.
		/// </summary>
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.IDispatch)] object pPDFCreactiveX);
	}

	/// <summary>
	/// Creatable class whose categories and formats are listed as BSTR strings. FormatData applies
	/// a format string to a VARIANT value, and the class is enumerable in the same way as
	/// acCategoryClass.
	/// </summary>
	[ComImport]
	[Guid("210BE69A-5EDF-4541-A92A-4AD391724695")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class acFormatterClass : IacFormatter, acFormatter, IEnumerable
	{
		/// <summary>
		/// Returns all categories in one BSTR; how entries are separated within it is set on the
		/// COM side.
		/// </summary>
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern string EnumCategories();

		/// <summary>
		/// Category is passed as a plain int, and the formats come back together as one BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string EnumFormats([In] int Category);

		/// <summary>
		/// Format goes as a BSTR and Data as a VARIANT, so any boxed value can be handed over; the
		/// formatted text returns as a BSTR.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string FormatData([In][MarshalAs(UnmanagedType.BStr)] string Format, [In][MarshalAs(UnmanagedType.Struct)] object Data);

		/// <summary>
		/// Returns a VARIANT boxed in object, like acCategoryClass.Add.
		/// </summary>
		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Add([In][MarshalAs(UnmanagedType.BStr)] string strCategoryName);

		[DispId(8)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Remove([In] int lCategoryID);

		/// <summary>
		/// Uses the same DISPID_NEWENUM enumeration as acCategoryClass, so foreach yields each item
		/// as an object.
		/// </summary>
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern IEnumerator GetEnumerator();
	}

	/// <summary>
	/// Dialog class whose DoModal, unlike those of the other dialogs here, takes no parent-window
	/// argument.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("CB606433-6A88-438E-82CF-C4BAF1FF3BD9")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class acGridUnitsDlgClass : IacGridUnitsDlg, acGridUnitsDlg
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void DoModal();
	}

	/// <summary>
	/// Property control class; its events come from the _IacPropCtrlEvents source named in
	/// ComSourceInterfaces, and none of them take arguments.
	/// </summary>
	[Guid("03A08E51-58AD-4173-B3A5-3F6B795EC9B2")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComSourceInterfaces("ACPDFCREXTLib._IacPropCtrlEvents\0\0")]
	[ComImport]
	public class acPropCtrlClass : IacPropCtrl, acPropCtrl, _IacPropCtrlEvents_Event
	{
		/// <summary>
		/// Keeps DispId 4 from IacPropCtrl.Closing, so both binding routes reach one COM method.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		public virtual extern int Closing();

		/// <summary>
		/// Matches OpeningChildDialog, DispId 1 on the source interface.
		/// </summary>
		public virtual extern event _IacPropCtrlEvents_OpeningChildDialogEventHandler OpeningChildDialog;

		/// <summary>
		/// Matches ClosingChildDialog, DispId 2 on the source interface.
		/// </summary>
		public virtual extern event _IacPropCtrlEvents_ClosingChildDialogEventHandler ClosingChildDialog;

		/// <summary>
		/// Matches SelectedObjectChanged, DispId 3 on the source interface.
		/// </summary>
		public virtual extern event _IacPropCtrlEvents_SelectedObjectChangedEventHandler SelectedObjectChanged;
	}

	/// <summary>
	/// Creatable class for IacPropertiesDlg; its members repeat the interface's DispIds 2, 3, 6 and
	/// 7 so that both binding routes agree.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("5740088E-FC50-4CC2-86F5-A59A3536C823")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class acPropertiesDlgClass : IacPropertiesDlg, acPropertiesDlg
	{
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void DoModal([MarshalAs(UnmanagedType.Struct)] object hWndParent);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void DoModeless([MarshalAs(UnmanagedType.Struct)] object hWndParent);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void InitObjectList();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void AddObject([MarshalAs(UnmanagedType.BStr)] string Name);
	}

	/// <summary>
	/// Creatable class for IacStatusCtrl that keeps the interface's two DispIds.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("67E6EB4E-A429-4D10-84E1-443D6BE717CE")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class acStatusCtrlClass : IacStatusCtrl, acStatusCtrl
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Initialize([MarshalAs(UnmanagedType.IDispatch)] object pPDFCreactiveX);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Reset();
	}

	/// <summary>
	/// Thumbnail control class whose three events come from _IacThumbnailCtrlEvents; two of them
	/// carry a by-ref Continue that the handler can change.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("0E63BB9E-7A41-4441-99D0-23BAC684AD36")]
	[ComSourceInterfaces("ACPDFCREXTLib._IacThumbnailCtrlEvents\0\0")]
	public class acThumbnailCtrlClass : IacThumbnailCtrl, acThumbnailCtrl, _IacThumbnailCtrlEvents_Event
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.IDispatch)] object pDispatch);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Reset();

		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ScrollPageThumbIntoView([In] int page);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void RedrawAllThumbs();

		/// <summary>
		/// page arrives by value. Continue is passed by reference, and the value the handler leaves
		/// in it is marshaled back to the control.
		/// </summary>
		public virtual extern event _IacThumbnailCtrlEvents_ThumbActivatedEventHandler ThumbActivated;

		/// <summary>
		/// Only Continue is passed, by reference, and it returns to the control after the handler
		/// runs.
		/// </summary>
		public virtual extern event _IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler DeleteSelectedPages;

		/// <summary>
		/// Reports a page by value and returns nothing to the control.
		/// </summary>
		public virtual extern event _IacThumbnailCtrlEvents_ThumbSelectedEventHandler ThumbSelected;
	}
}
