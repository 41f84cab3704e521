/*
 * Declares a COM dispatch interface whose members are implemented entirely by the control's COM
 * object, so no managed code runs behind any of them. The runtime forwards each call to
 * IDispatch::Invoke with the member's DispId and the arguments packed as VARIANTs, and converts
 * the result back to the declared type. Property accessors appear as get_/set_ method pairs that
 * share one DispId, and many take index arguments: most rows are an int Index and every column is
 * a short ColNum. Position queries come in pixel and float-unit twins. Both kinds return their
 * results through ref parameters, so the caller must supply variables.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace SftTree
{
	/// <summary>
	/// The GUID is the interface identifier the runtime presents to the object's QueryInterface
	/// when a reference is cast to this type, so it must match an interface the object supports or
	/// the cast fails. InterfaceIsIDispatch means members are bound by DispId rather than by vtable
	/// slot. Declaration order therefore carries no meaning, but every DispId, parameter list and
	/// parameter type must agree with the control's own definition. ComImport tells the runtime
	/// that no managed method bodies exist.
	/// </summary>
	[Guid("6ABB9001-48F8-11CF-AC42-0040332ED4E5")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)]
	[ComImport]
	public interface _DSftTree
	{
		/// <summary>
		/// Text goes to the control as a BSTR, the length-prefixed COM string that the marshaler
		/// allocates from the managed string and frees after the call. The int result is whatever
		/// the control produces; this declaration gives it no further meaning.
		/// </summary>
		[DispId(93)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int AddItem([MarshalAs(UnmanagedType.BStr)] string Text);

		/// <summary>
		/// RemoveItem and InsertItem take a row position as a 32-bit int, the same form that most
		/// Index parameters in this interface use. Both return an int computed by the control.
		/// </summary>
		[DispId(94)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int RemoveItem([In] int Index);

		/// <summary>
		/// Index comes before Text. Dispatch arguments are matched by position, so swapping them
		/// here would hand the string to the slot where the control expects the number.
		/// </summary>
		[DispId(95)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int InsertItem([In] int Index, [In][MarshalAs(UnmanagedType.BStr)] string Text);

		/// <summary>
		/// This getter and set_ItemStatus share DispId 123, so both address the same dispatch
		/// member of the control, and SpecialName marks them as accessor methods. C# code calls
		/// them by name and passes the row index explicitly.
		/// </summary>
		[DispId(123)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ItemStatus([In] int Index);

		/// <summary>
		/// The value being stored is p1, and each setter in this interface follows this shape:
		/// index arguments first, the new value last. A managed bool crosses as a VARIANT_BOOL.
		/// </summary>
		[DispId(123)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemStatus([In] int Index, [In] bool p1);

		/// <summary>
		/// Clear takes no arguments and returns nothing, so the only way it can report a failure
		/// from Invoke is as an exception raised by the runtime.
		/// </summary>
		[DispId(96)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();

		/// <summary>
		/// SortDependents sends the row, a 16-bit column number and a SftTreeSortTypeConstants
		/// value, which is marshaled by its numeric value. The bool result is converted from the
		/// VARIANT_BOOL the control returns.
		/// </summary>
		[DispId(97)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool SortDependents([In] int Index, [In] short ColNum, [In] SftTreeSortTypeConstants SortType);

		/// <summary>
		/// get_ColumnText is indexed by column alone, with no row. The returned BSTR is copied into
		/// a managed string and the native copy is released by the marshaler.
		/// </summary>
		[DispId(124)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_ColumnText([In] short ColNum);

		/// <summary>
		/// The column comes first and the text is p1. A null managed string is marshaled as a null
		/// BSTR, and the control decides how to treat it.
		/// </summary>
		[DispId(124)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnText([In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string p1);

		/// <summary>
		/// ColumnStyle exchanges a SftTreeColumnStyleConstants value in its integer form. .NET does
		/// not validate enum casts, so a number outside the named members still passes through
		/// unchanged in both directions.
		/// </summary>
		[DispId(125)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeColumnStyleConstants get_ColumnStyle([In] short ColNum);

		[DispId(125)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnStyle([In] short ColNum, [In] SftTreeColumnStyleConstants p1);

		/// <summary>
		/// ColumnTextStyle uses SftTreeAlignConstants, the same enum type used by CellPictureAlign,
		/// ColumnPictureAlign, RowPictureAlign, CellTextAlign and RowTextAlign. One set of values
		/// therefore serves all six.
		/// </summary>
		[DispId(126)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_ColumnTextStyle([In] short ColNum);

		[DispId(126)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnTextStyle([In] short ColNum, [In] SftTreeAlignConstants p1);

		/// <summary>
		/// get_List is a two-index property taking the row, then the column. That order must match
		/// the control's parameter order because dispatch matches arguments by position.
		/// </summary>
		[DispId(127)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_List([In] int Index, [In] short ColNum);

		/// <summary>
		/// The value is named p2 because it follows two index arguments. The BStr attribute makes
		/// the string travel as a BSTR inside the VARIANT argument list.
		/// </summary>
		[DispId(127)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_List([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string p2);

		/// <summary>
		/// FirstDependent, Parent, TopParent, NextSibling, LastDependent, PrevSibling, LastSibling
		/// and FirstSibling are read-only here. Each has a getter under its own DispId and no
		/// setter, and each maps one row index to another int computed by the control.
		/// </summary>
		[DispId(128)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_FirstDependent([In] int Index);

		/// <summary>
		/// This declaration defines no special return value. Any value meaning that a row has no
		/// such relative is the control's own convention.
		/// </summary>
		[DispId(129)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_Parent([In] int Index);

		/// <summary>
		/// Like get_Parent, get_TopParent takes a single row and returns an int, with no index
		/// other than Index.
		/// </summary>
		[DispId(130)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_TopParent([In] int Index);

		/// <summary>
		/// NextSibling uses DispId 131 and PrevSibling uses 134. The two are separate dispatch
		/// members, not one member taking a direction argument.
		/// </summary>
		[DispId(131)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_NextSibling([In] int Index);

		/// <summary>
		/// LastDependent mirrors FirstDependent's signature under DispId 132, taking one row and
		/// returning one int.
		/// </summary>
		[DispId(132)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_LastDependent([In] int Index);

		/// <summary>
		/// After the row, get_DependentCount takes DependentType as a plain 16-bit number rather
		/// than an enum, so nothing on the managed side restricts which values can be sent.
		/// </summary>
		[DispId(133)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_DependentCount([In] int Index, [In] short DependentType);

		[DispId(134)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_PrevSibling([In] int Index);

		/// <summary>
		/// LastSibling and FirstSibling both take just a row; which sibling group the result comes
		/// from is computed by the control.
		/// </summary>
		[DispId(135)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_LastSibling([In] int Index);

		[DispId(136)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_FirstSibling([In] int Index);

		/// <summary>
		/// OLE_COLOR is a 32-bit color value. ComAliasName only records that type-library alias,
		/// and the marshaler moves it as a plain uint with no conversion to or from
		/// System.Drawing.Color, so callers build and decode the value themselves.
		/// </summary>
		[DispId(137)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_CellForeColor([In] int Index, [In] short ColNum);

		/// <summary>
		/// set_CellForeColor addresses a single cell by row and column. CellBackColor,
		/// CellSelectForeColor and CellSelectBackColor repeat the same Index, ColNum, color shape
		/// under DispIds 140 to 142.
		/// </summary>
		[DispId(137)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellForeColor([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p2);

		/// <summary>
		/// The StdPicture comes back through an interface pointer, so the result is a runtime
		/// callable wrapper around whatever picture object the control returns.
		/// </summary>
		[DispId(139)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdPicture get_ItemPicture([In] int Index);

		/// <summary>
		/// The picture travels as a COM interface pointer, so the control receives a reference to
		/// the caller's picture object; a null reference is sent as a null pointer.
		/// </summary>
		[DispId(139)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemPicture([In] int Index, [In][MarshalAs(UnmanagedType.Interface)] StdPicture p1);

		/// <summary>
		/// get_CellFont returns a StdFont wrapper. Reading its members calls into the font object
		/// that the control handed out.
		/// </summary>
		[DispId(138)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdFont get_CellFont([In] int Index, [In] short ColNum);

		/// <summary>
		/// set_CellFont takes the same row and column as the getter and passes the font in p2 as an
		/// interface pointer.
		/// </summary>
		[DispId(138)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellFont([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.Interface)] StdFont p2);

		[DispId(140)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_CellBackColor([In] int Index, [In] short ColNum);

		[DispId(140)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellBackColor([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p2);

		[DispId(141)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_CellSelectForeColor([In] int Index, [In] short ColNum);

		[DispId(141)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellSelectForeColor([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p2);

		[DispId(142)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_CellSelectBackColor([In] int Index, [In] short ColNum);

		[DispId(142)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellSelectBackColor([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p2);

		/// <summary>
		/// ItemExpand is a read-write boolean per row. ItemExpandAll at DispId 145 has only a
		/// setter, so it cannot be read back through this interface.
		/// </summary>
		[DispId(143)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ItemExpand([In] int Index);

		[DispId(143)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemExpand([In] int Index, [In] bool p1);

		/// <summary>
		/// ColumnWidth travels as a 32-bit float. It is not typed with any of the pixel aliases
		/// that the Pix-suffixed members carry.
		/// </summary>
		[DispId(144)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float get_ColumnWidth([In] short ColNum);

		[DispId(144)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnWidth([In] short ColNum, [In] float p1);

		/// <summary>
		/// With no getter under DispId 145, this write-only accessor has no way to report the value
		/// it last stored.
		/// </summary>
		[DispId(145)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemExpandAll([In] int Index, [In] bool p1);

		/// <summary>
		/// Selected exchanges per-row selection state as a VARIANT_BOOL. SelectRange at DispId 101
		/// covers a span of rows in a single Invoke rather than one call per row.
		/// </summary>
		[DispId(146)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_Selected([In] int Index);

		[DispId(146)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_Selected([In] int Index, [In] bool p1);

		/// <summary>
		/// ItemData holds a 32-bit int per row. ItemDataFloat, ItemDataString, ItemDataObject and
		/// ItemDataTag are separate properties under their own DispIds, each with its own type.
		/// </summary>
		[DispId(147)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_ItemData([In] int Index);

		[DispId(147)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemData([In] int Index, [In] int p1);

		[DispId(148)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float get_ItemDataFloat([In] int Index);

		[DispId(148)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemDataFloat([In] int Index, [In] float p1);

		/// <summary>
		/// IntegralHeight is declared as a method, not a property accessor. It takes a float Height
		/// and returns nothing, so its effect shows only through other members.
		/// </summary>
		[DispId(98)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void IntegralHeight([In] float Height);

		/// <summary>
		/// DispId -550 is one of the negative identifiers defined for stock control members, not a
		/// number from the control's own range. Refresh is bound by that identifier.
		/// </summary>
		[DispId(-550)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Refresh();

		/// <summary>
		/// RecalcHorizontalExtent, like Refresh, takes no arguments and returns nothing.
		/// </summary>
		[DispId(99)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void RecalcHorizontalExtent();

		/// <summary>
		/// ItemShown is a read-write boolean per row. GetNextShown and GetPrevShown at DispIds 241
		/// and 242 are plain methods that take a row and return an int.
		/// </summary>
		[DispId(149)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ItemShown([In] int Index);

		[DispId(149)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemShown([In] int Index, [In] bool p1);

		/// <summary>
		/// LabelPicture and LabelPictureH (DispId 169) are distinct dispatch members. One exchanges
		/// a StdPicture interface and the other an OLE_HANDLE integer, and this interface does not
		/// link them.
		/// </summary>
		[DispId(150)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdPicture get_LabelPicture([In] int Index);

		[DispId(150)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_LabelPicture([In] int Index, [In][MarshalAs(UnmanagedType.Interface)] StdPicture p1);

		/// <summary>
		/// ClearLabelPictures, ClearCellPictures, ClearRowHeaderPictures and ClearItemPictures are
		/// four argument-free methods under DispIds 100, 113, 114 and 121.
		/// </summary>
		[DispId(100)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ClearLabelPictures();

		/// <summary>
		/// SelectRange takes a start row, an end row and the state to apply. Whether the end is
		/// inclusive, and how a start after the end is handled, are left to the control.
		/// </summary>
		[DispId(101)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SelectRange([In] int IndexStart, [In] int IndexEnd, [In] bool Status);

		/// <summary>
		/// FindItemData takes the row first and the value to match second. The int result is the
		/// control's answer.
		/// </summary>
		[DispId(102)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int FindItemData([In] int Index, [In] int ItemData);

		/// <summary>
		/// FindString and FindStringExact share one signature, row, column and BSTR search text,
		/// and differ only in DispId, 103 against 104. Swapping those numbers would silently swap
		/// which search runs.
		/// </summary>
		[DispId(103)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int FindString([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string SearchString);

		[DispId(104)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int FindStringExact([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string SearchString);

		/// <summary>
		/// DeleteDependents takes a single row and returns nothing.
		/// </summary>
		[DispId(105)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DeleteDependents([In] int Index);

		/// <summary>
		/// CalcOptimalColumnWidth returns a float, the same type that set_ColumnWidth accepts, so
		/// the result can be passed straight to it. MakeColumnOptimal at DispId 107 returns
		/// nothing.
		/// </summary>
		[DispId(106)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float CalcOptimalColumnWidth([In] short ColNum);

		[DispId(107)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeColumnOptimal([In] short ColNum);

		/// <summary>
		/// CellPicture is indexed by row and column and exchanges a StdPicture. CellPictureAlign at
		/// DispId 152 uses the same two indices with a SftTreeAlignConstants value.
		/// </summary>
		[DispId(151)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdPicture get_CellPicture([In] int Index, [In] short ColNum);

		[DispId(151)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellPicture([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.Interface)] StdPicture p2);

		[DispId(152)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_CellPictureAlign([In] int Index, [In] short ColNum);

		[DispId(152)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellPictureAlign([In] int Index, [In] short ColNum, [In] SftTreeAlignConstants p2);

		/// <summary>
		/// ColHeaderEnabled and ColumnButtonRemainUp are booleans indexed by a short ColNum alone.
		/// </summary>
		[DispId(153)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ColHeaderEnabled([In] short ColNum);

		[DispId(153)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColHeaderEnabled([In] short ColNum, [In] bool p1);

		[DispId(154)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ColumnButtonRemainUp([In] short ColNum);

		[DispId(154)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnButtonRemainUp([In] short ColNum, [In] bool p1);

		/// <summary>
		/// ColumnPicture and ColumnPictureAlign take a column only, unlike CellPicture, which also
		/// needs a row.
		/// </summary>
		[DispId(155)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdPicture get_ColumnPicture([In] short ColNum);

		[DispId(155)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnPicture([In] short ColNum, [In][MarshalAs(UnmanagedType.Interface)] StdPicture p1);

		[DispId(156)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_ColumnPictureAlign([In] short ColNum);

		[DispId(156)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnPictureAlign([In] short ColNum, [In] SftTreeAlignConstants p1);

		/// <summary>
		/// HitTest takes float coordinates and returns an int. get_HitTestPix at DispId 172 takes
		/// pixel coordinates and is declared as a two-argument property getter rather than as a
		/// method.
		/// </summary>
		[DispId(108)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int HitTest([In] float xPos, [In] float yPos);

		/// <summary>
		/// StartEdit takes the row and column of a cell. EndEdit at DispId 120 takes a Validate
		/// flag and returns a bool.
		/// </summary>
		[DispId(109)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void StartEdit([In] int Index, [In] short ColNum);

		/// <summary>
		/// StartCombo and StartComboEdit take identical arguments, a cell plus Strings and Delim as
		/// BSTRs, and differ only in DispId, 110 against 119. How Strings is split by Delim is up
		/// to the control.
		/// </summary>
		[DispId(110)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void StartCombo([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string Strings, [In][MarshalAs(UnmanagedType.BStr)] string Delim);

		/// <summary>
		/// MakeRowVisible takes a row, MakeColumnVisible a column, and MakeCellVisible (DispId 222)
		/// both.
		/// </summary>
		[DispId(111)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeRowVisible([In] int Index);

		[DispId(112)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeColumnVisible([In] short ColNum);

		[DispId(113)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ClearCellPictures();

		[DispId(114)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ClearRowHeaderPictures();

		/// <summary>
		/// The Row color properties take only a row, the Cell ones take a row and a column, and the
		/// Column ones take a column only. All of them exchange OLE_COLOR uint values.
		/// </summary>
		[DispId(157)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_RowForeColor([In] int Index);

		[DispId(157)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowForeColor([In] int Index, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(158)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_RowBackColor([In] int Index);

		[DispId(158)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowBackColor([In] int Index, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(159)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_RowSelectBackColor([In] int Index);

		[DispId(159)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowSelectBackColor([In] int Index, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(160)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_RowSelectForeColor([In] int Index);

		[DispId(160)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowSelectForeColor([In] int Index, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		/// <summary>
		/// RowPicture, RowPictureAlign, RowText and RowTextAlign are each indexed by row alone.
		/// </summary>
		[DispId(161)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StdPicture get_RowPicture([In] int Index);

		[DispId(161)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowPicture([In] int Index, [In][MarshalAs(UnmanagedType.Interface)] StdPicture p1);

		[DispId(162)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_RowPictureAlign([In] int Index);

		[DispId(162)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowPictureAlign([In] int Index, [In] SftTreeAlignConstants p1);

		/// <summary>
		/// RowText moves BSTR text per row. CellText at DispId 164 has the same shape as List at
		/// 127 but is a separate dispatch member.
		/// </summary>
		[DispId(163)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_RowText([In] int Index);

		[DispId(163)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowText([In] int Index, [In][MarshalAs(UnmanagedType.BStr)] string p1);

		[DispId(164)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_CellText([In] int Index, [In] short ColNum);

		[DispId(164)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellText([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string p2);

		/// <summary>
		/// CalcOptimalRowHeaderWidth returns a float. MakeRowHeaderOptimal takes no arguments and
		/// returns nothing.
		/// </summary>
		[DispId(115)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float CalcOptimalRowHeaderWidth();

		[DispId(116)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeRowHeaderOptimal();

		/// <summary>
		/// CopyItem and MoveItem take a source row and a target row and return an int. CopyItems
		/// and MoveItems insert a Count between the two, so their argument order is FromIndex,
		/// Count, ToIndex.
		/// </summary>
		[DispId(117)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CopyItem([In] int FromIndex, [In] int ToIndex);

		[DispId(118)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int MoveItem([In] int FromIndex, [In] int ToIndex);

		/// <summary>
		/// Count sits in the middle. Because dispatch matches by position, a target passed second
		/// would be read by the control as a count.
		/// </summary>
		[DispId(174)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int MoveItems([In] int FromIndex, [In] int Count, [In] int ToIndex);

		/// <summary>
		/// Collapse takes a row and a Preserve flag. Expand adds a Depth flag, and all of these
		/// flags are sent as VARIANT_BOOL.
		/// </summary>
		[DispId(180)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Collapse([In] int Index, [In] bool Preserve);

		[DispId(181)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Expand([In] int Index, [In] bool Preserve, [In] bool Depth);

		[DispId(119)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void StartComboEdit([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string Strings, [In][MarshalAs(UnmanagedType.BStr)] string Delim);

		[DispId(120)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool EndEdit([In] bool Validate);

		/// <summary>
		/// get_ListSelection1 takes Num as a required int, whereas get_ListSelection at DispId 223
		/// takes Num as an optional VARIANT. They are separate dispatch members.
		/// </summary>
		[DispId(165)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_ListSelection1([In] int Num);

		[DispId(121)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ClearItemPictures();

		/// <summary>
		/// OLE_HANDLE values travel as 32-bit ints. The marshaler passes the integer as-is and does
		/// nothing to manage the handle's lifetime.
		/// </summary>
		[DispId(166)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int get_ColumnPictureH([In] short ColNum);

		[DispId(166)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnPictureH([In] short ColNum, [In][ComAliasName("stdole.OLE_HANDLE")] int p1);

		/// <summary>
		/// CellPictureH, ItemPictureH, LabelPictureH and RowPictureH follow the same OLE_HANDLE
		/// pattern as ColumnPictureH. CellPictureH is indexed by cell and the other three by row.
		/// </summary>
		[DispId(167)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int get_CellPictureH([In] int Index, [In] short ColNum);

		[DispId(167)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellPictureH([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_HANDLE")] int p2);

		[DispId(168)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int get_ItemPictureH([In] int Index);

		[DispId(168)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemPictureH([In] int Index, [In][ComAliasName("stdole.OLE_HANDLE")] int p1);

		[DispId(169)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int get_LabelPictureH([In] int Index);

		[DispId(169)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_LabelPictureH([In] int Index, [In][ComAliasName("stdole.OLE_HANDLE")] int p1);

		[DispId(170)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int get_RowPictureH([In] int Index);

		[DispId(170)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowPictureH([In] int Index, [In][ComAliasName("stdole.OLE_HANDLE")] int p1);

		/// <summary>
		/// ItemDataString stores a BSTR per row. FindItemDataString at DispId 202 starts from a row
		/// and looks for a given BSTR.
		/// </summary>
		[DispId(171)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_ItemDataString([In] int Index);

		[DispId(171)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemDataString([In] int Index, [In][MarshalAs(UnmanagedType.BStr)] string p1);

		/// <summary>
		/// The pixel aliases record the type-library types only. At the marshaling level both
		/// coordinates are plain ints and nothing converts them.
		/// </summary>
		[DispId(172)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_HitTestPix([In][ComAliasName("stdole.OLE_XPOS_PIXELS")] int xPosPix, [In][ComAliasName("stdole.OLE_YPOS_PIXELS")] int yPosPix);

		/// <summary>
		/// CellItemData and CellItemDataString hold per-cell int and string values, indexed by row
		/// and then column. They are separate from the per-row ItemData members.
		/// </summary>
		[DispId(182)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_CellItemData([In] int Index, [In] short ColNum);

		[DispId(182)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellItemData([In] int Index, [In] short ColNum, [In] int p2);

		[DispId(183)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_CellItemDataString([In] int Index, [In] short ColNum);

		[DispId(183)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellItemDataString([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.BStr)] string p2);

		/// <summary>
		/// ItemExpandable is a read-write boolean per row, under its own DispId 187, distinct from
		/// ItemExpand.
		/// </summary>
		[DispId(187)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool get_ItemExpandable([In] int Index);

		[DispId(187)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemExpandable([In] int Index, [In] bool p1);

		/// <summary>
		/// The four Column color properties under DispIds 190 to 193 are each an OLE_COLOR value
		/// per column.
		/// </summary>
		[DispId(190)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_ColumnSelectForeColor([In] short ColNum);

		[DispId(190)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnSelectForeColor([In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(191)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_ColumnSelectBackColor([In] short ColNum);

		[DispId(191)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnSelectBackColor([In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(192)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_ColumnForeColor([In] short ColNum);

		[DispId(192)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnForeColor([In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		[DispId(193)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_ColumnBackColor([In] short ColNum);

		[DispId(193)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnBackColor([In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint p1);

		/// <summary>
		/// This is the only Index here typed as an optional VARIANT instead of an int, and
		/// ItemHeight has no setter. If a C# caller omits the argument, it is sent as a VARIANT
		/// marking the parameter as not supplied, and the control decides what height that yields.
		/// </summary>
		[DispId(194)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float get_ItemHeight([In][Optional][MarshalAs(UnmanagedType.Struct)] object Index);

		/// <summary>
		/// RealColumn converts a display position into a column number and DisplayColumn converts
		/// the other way. MoveColumn's arguments are named as display columns, while most ColNum
		/// arguments carry no such qualifier.
		/// </summary>
		[DispId(197)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		short get_RealColumn([In] short DispColNum);

		[DispId(198)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		short get_DisplayColumn([In] short RealColumn);

		/// <summary>
		/// MoveColumn takes FromDisplayColumn, then ToDisplayColumn, both as 16-bit values.
		/// </summary>
		[DispId(201)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MoveColumn([In] short FromDisplayColumn, [In] short ToDisplayColumn);

		[DispId(202)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int FindItemDataString([In] int Index, [In][MarshalAs(UnmanagedType.BStr)] string ItemDataString);

		/// <summary>
		/// CopyItems shares MoveItems' FromIndex, Count, ToIndex order and its int result.
		/// </summary>
		[DispId(204)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CopyItems([In] int FromIndex, [In] int Count, [In] int ToIndex);

		/// <summary>
		/// CancelMode takes no arguments and returns nothing.
		/// </summary>
		[DispId(206)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void CancelMode();

		/// <summary>
		/// The row and column arrive in Index and ColNum, which are [In][Out] refs. The caller's
		/// current values are sent to the control and then overwritten with whatever it writes
		/// back.
		/// </summary>
		[DispId(208)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcCellFromPosPix([In][ComAliasName("stdole.OLE_XPOS_PIXELS")] int xPosPix, [In][ComAliasName("stdole.OLE_YPOS_PIXELS")] int yPosPix, [In][Out] ref int Index, [In][Out] ref short ColNum);

		/// <summary>
		/// Both coordinates are required even though only ColNum is written back.
		/// </summary>
		[DispId(209)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcColumnFromPosPix([In][ComAliasName("stdole.OLE_XPOS_PIXELS")] int xPosPix, [In][ComAliasName("stdole.OLE_YPOS_PIXELS")] int yPosPix, [In][Out] ref short ColNum);

		/// <summary>
		/// The row comes back through Index and a RowHeader flag through a ref bool. Both are
		/// copied back when the call returns.
		/// </summary>
		[DispId(210)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcIndexFromPosPix([In][ComAliasName("stdole.OLE_XPOS_PIXELS")] int xPosPix, [In][ComAliasName("stdole.OLE_YPOS_PIXELS")] int yPosPix, [In][Out] ref int Index, [In][Out] ref bool RowHeader);

		/// <summary>
		/// Unlike its float twin GetCellPos, ColNum here has no [In] attribute, but as a by-value
		/// short it still flows only into the control. The five refs return left, top, width,
		/// height and a 16-bit Span.
		/// </summary>
		[DispId(211)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellPosPix([In] int Index, short ColNum, [In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix, [In][Out] ref short Span);

		/// <summary>
		/// GetItemPosPix returns four pixel refs for a row and has no Span, unlike the cell and
		/// header variants.
		/// </summary>
		[DispId(212)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetItemPosPix([In] int Index, [In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix);

		/// <summary>
		/// GetHeaderPosPix is indexed by column only and, like GetCellPosPix, also returns a Span.
		/// </summary>
		[DispId(213)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetHeaderPosPix([In] short ColNum, [In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix, [In][Out] ref short Span);

		/// <summary>
		/// Each float-based Calc and Get member has a Pix twin. Because int converts implicitly to
		/// float, an int pixel value passed as xPos or yPos compiles without warning, but the ref
		/// outputs must be variables of the exact declared type.
		/// </summary>
		[DispId(214)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcCellFromPos([In] float xPos, [In] float yPos, [In][Out] ref int Index, [In][Out] ref short ColNum);

		[DispId(215)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcColumnFromPos([In] float xPos, [In] float yPos, [In][Out] ref short ColNum);

		/// <summary>
		/// The float variant of the index lookup returns Index and RowHeader through refs, just as
		/// CalcIndexFromPosPix does.
		/// </summary>
		[DispId(216)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool CalcIndexFromPos([In] float xPos, [In] float yPos, [In][Out] ref int Index, [In][Out] ref bool RowHeader);

		/// <summary>
		/// GetCellPos returns its position and size as float refs, plus Span. The initial values of
		/// those refs are also marshaled to the control, which C# ensures by requiring ref
		/// arguments to be assigned.
		/// </summary>
		[DispId(217)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellPos([In] int Index, [In] short ColNum, [In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height, [In][Out] ref short Span);

		[DispId(218)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetHeaderPos([In] short ColNum, [In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height, [In][Out] ref short Span);

		/// <summary>
		/// GetItemPos is the float twin of GetItemPosPix and likewise has no Span.
		/// </summary>
		[DispId(219)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetItemPos([In] int Index, [In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height);

		/// <summary>
		/// GetCellPicturePosPix and GetCellTextPosPix return rectangles named for a cell's picture
		/// and its text. Each has a float twin at the next DispId.
		/// </summary>
		[DispId(232)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellPicturePosPix([In] int Index, [In] short ColNum, [In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix);

		[DispId(233)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellPicturePos([In] int Index, [In] short ColNum, [In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height);

		[DispId(234)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellTextPosPix([In] int Index, [In] short ColNum, [In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix);

		[DispId(235)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GetCellTextPos([In] int Index, [In] short ColNum, [In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height);

		/// <summary>
		/// GetSplitterPosPix and GetSplitterPos return nothing, so their results arrive only
		/// through the four ref parameters.
		/// </summary>
		[DispId(259)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetSplitterPosPix([In][Out][ComAliasName("stdole.OLE_XPOS_PIXELS")] ref int LeftPix, [In][Out][ComAliasName("stdole.OLE_YPOS_PIXELS")] ref int TopPix, [In][Out][ComAliasName("stdole.OLE_XSIZE_PIXELS")] ref int WidthPix, [In][Out][ComAliasName("stdole.OLE_YSIZE_PIXELS")] ref int HeightPix);

		[DispId(260)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetSplitterPos([In][Out] ref float Left, [In][Out] ref float Top, [In][Out] ref float Width, [In][Out] ref float Height);

		/// <summary>
		/// GetCellEditSelection reads iStart and iEnd back through refs. SetCellEditSelection at
		/// DispId 266 sends the same pair by value.
		/// </summary>
		[DispId(265)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetCellEditSelection([In][Out] ref int iStart, [In][Out] ref int iEnd);

		[DispId(266)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetCellEditSelection([In] int iStart, [In] int iEnd);

		[DispId(222)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeCellVisible([In] int Index, [In] short ColNum);

		/// <summary>
		/// Num is an optional VARIANT. Omitting it in C# sends a VARIANT marking the argument as
		/// not supplied, which is a different call from passing 0.
		/// </summary>
		[DispId(223)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_ListSelection([In][Optional][MarshalAs(UnmanagedType.Struct)] object Num);

		/// <summary>
		/// OLEDrag takes no arguments and returns nothing.
		/// </summary>
		[DispId(226)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void OLEDrag();

		/// <summary>
		/// ItemID maps a row index to an int ID and ItemIndex at DispId 240 maps an ID back to an
		/// index.
		/// </summary>
		[DispId(239)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_ItemID([In] int Index);

		[DispId(240)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_ItemIndex([In] int ID);

		[DispId(241)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetNextShown([In] int Index);

		[DispId(242)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetPrevShown([In] int Index);

		/// <summary>
		/// ColumnMinWidth is a read-write float per column, the same type as ColumnWidth.
		/// </summary>
		[DispId(248)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		float get_ColumnMinWidth([In] short ColNum);

		[DispId(248)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ColumnMinWidth([In] short ColNum, [In] float p1);

		/// <summary>
		/// SelectionGroupStart and SelectionGroupEnd are getters without the TypeLibFunc attribute
		/// that most other accessors carry. That attribute records type-library flags, and dispatch
		/// still binds through DispIds 251 and 252.
		/// </summary>
		[DispId(251)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_SelectionGroupStart([In] int GroupIndex);

		[DispId(252)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int get_SelectionGroupEnd([In] int GroupIndex);

		/// <summary>
		/// SplitterResizeMode and MakeSplitterOptimal take no arguments and return nothing.
		/// </summary>
		[DispId(254)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SplitterResizeMode();

		[DispId(262)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void MakeSplitterOptimal();

		/// <summary>
		/// ItemDataObject exchanges an IDispatch pointer. A COM object is passed through its
		/// IDispatch interface, and a managed object through a COM callable wrapper.
		/// </summary>
		[DispId(263)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object get_ItemDataObject([In] int Index);

		[DispId(263)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemDataObject([In] int Index, [In][MarshalAs(UnmanagedType.IDispatch)] object p1);

		/// <summary>
		/// ItemDataTag is marshaled as a VARIANT, so any value the marshaler can convert to a
		/// VARIANT can be stored. A type it cannot convert fails at the call.
		/// </summary>
		[DispId(267)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object get_ItemDataTag([In] int Index);

		[DispId(267)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ItemDataTag([In] int Index, [In][MarshalAs(UnmanagedType.Struct)] object p1);

		/// <summary>
		/// VirtualCount takes a single int count and returns nothing. VirtualItemChanged at DispId
		/// 277 takes a single row.
		/// </summary>
		[DispId(276)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void VirtualCount([In] int Items);

		[DispId(277)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void VirtualItemChanged([In] int Index);

		/// <summary>
		/// VirtualPictures passes four StdPicture interfaces in one call. Any of them may be a null
		/// pointer as far as marshaling is concerned.
		/// </summary>
		[DispId(278)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void VirtualPictures([In][MarshalAs(UnmanagedType.Interface)] StdPicture ItemPic, [In][MarshalAs(UnmanagedType.Interface)] StdPicture CellPic, [In][MarshalAs(UnmanagedType.Interface)] StdPicture LabelPic, [In][MarshalAs(UnmanagedType.Interface)] StdPicture RowPic);

		/// <summary>
		/// CellTextAlign is indexed per cell and RowTextAlign at DispId 286 per row. Both use
		/// SftTreeAlignConstants.
		/// </summary>
		[DispId(285)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_CellTextAlign([In] int Index, [In] short ColNum);

		[DispId(285)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_CellTextAlign([In] int Index, [In] short ColNum, [In] SftTreeAlignConstants p2);

		[DispId(286)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		SftTreeAlignConstants get_RowTextAlign([In] int Index);

		[DispId(286)]
		[SpecialName]
		[TypeLibFunc(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_RowTextAlign([In] int Index, [In] SftTreeAlignConstants p1);

		/// <summary>
		/// GetCellColorSample returns a color, a frame color and two sizes through refs, and
		/// SetCellColorSample at DispId 289 takes the same four by value. The sizes here are short,
		/// not int as in the other pixel members.
		/// </summary>
		[DispId(288)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetCellColorSample([In] int Index, [In] short ColNum, [In][Out][ComAliasName("stdole.OLE_COLOR")] ref uint Clr, [In][Out][ComAliasName("stdole.OLE_COLOR")] ref uint FrameClr, [In][Out] ref short WidthPix, [In][Out] ref short HeightPix);

		[DispId(289)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetCellColorSample([In] int Index, [In] short ColNum, [In][ComAliasName("stdole.OLE_COLOR")] uint Clr, [In][ComAliasName("stdole.OLE_COLOR")] uint FrameClr, [In] short WidthPix, [In] short HeightPix);

		/// <summary>
		/// GetCellPictureImage and GetItemPictureImage return an IDispatch object and a 16-bit
		/// image index through refs. SetCellPictureImage and SetItemPictureImage at DispIds 293 and
		/// 294 take the same pair by value.
		/// </summary>
		[DispId(291)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetCellPictureImage([In] int Index, [In] short ColNum, [In][Out][MarshalAs(UnmanagedType.IDispatch)] ref object ImgListObj, [In][Out] ref short ImgIndex);

		[DispId(292)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetItemPictureImage([In] int Index, [In][Out][MarshalAs(UnmanagedType.IDispatch)] ref object ImgListObj, [In][Out] ref short ImgIndex);

		[DispId(293)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetCellPictureImage([In] int Index, [In] short ColNum, [In][MarshalAs(UnmanagedType.IDispatch)] object ImgListObj, [In] short ImgIndex);

		[DispId(294)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetItemPictureImage([In] int Index, [In][MarshalAs(UnmanagedType.IDispatch)] object ImgListObj, [In] short ImgIndex);

		/// <summary>
		/// SetRuntimeLicense carries a different TypeLibFunc flag value from the property accessors
		/// and takes a BSTR and an int. Key has no [In] attribute but, as a by-value int, still
		/// flows only into the control.
		/// </summary>
		[DispId(297)]
		[TypeLibFunc(64)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetRuntimeLicense([In][MarshalAs(UnmanagedType.BStr)] string License, int Key);

		/// <summary>
		/// AboutBox is bound to the negative stock DispId -552, like Refresh, rather than to a
		/// number from the control's own range.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AboutBox();
	}
}
