using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace MidaVan
{
	[Guid("32B72621-377C-4BB3-B51E-64310F0D5C01")]
	[ComSourceInterfaces("MidaVan.DIsgGridEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
	[ComImport]
	public class SGGridClass : IsgGrid, SGGrid, DIsgGridEvents_Event
	{
		/// <summary>
		/// The let_ prefix marks a by-value property put. The runtime routes this call through the
		/// interface member with DispId 20, not by its position in this class.
		/// </summary>
		[SpecialName]
		[DispId(20)]
		public virtual extern void let_HeadingFont([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp Res);

		[SpecialName]
		[DispId(48)]
		public virtual extern void let_Font([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp Res);

		[SpecialName]
		[DispId(65)]
		public virtual extern bool get_IsRowVisible([In] int Row);
		/// <summary>
		/// This setter and the getter below share DispId 142 because they are the put and get
		/// halves of one indexed property. Changing one id without the other splits the pair.
		/// </summary>
		[SpecialName]
		[DispId(142)]
		public virtual extern void set_ValueEx([In] int RowKey, [In] int ColIndex, [In][MarshalAs(UnmanagedType.Struct)] object Res);

		[SpecialName]
		[DispId(142)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object get_ValueEx([In] int RowKey, [In] int ColIndex);

		/// <summary>
		/// The cell is addressed by row key and column key, not by position. get_CellAt is the
		/// positional form.
		/// </summary>
		[SpecialName]
		[DispId(119)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGCell get_Cell([In] int RowKey, [In][MarshalAs(UnmanagedType.BStr)] string ColKey, [In] sgCellKind CellKind = sgCellKind.sgCellStandard);

		[SpecialName]
		[DispId(140)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGCell get_CellAt([In] int RowPosition, [In] int ColPosition);

		[SpecialName]
		[DispId(121)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[return: ComAliasName("stdole.IPictureDisp")]
		public virtual extern IPictureDisp get_CellAsPicture([In] int RowKey, [In][MarshalAs(UnmanagedType.BStr)] string ColKey);

		/// <summary>
		/// -552 is the standard OLE dispatch id for a control's About box.
		/// </summary>
		[DispId(-552)]
		public virtual extern void AboutBox();

		[DispId(300)]
		public virtual extern void ReBind();

		/// <summary>
		/// This takes a row position, while KeyBookmark takes a row key. Passing one kind of value
		/// where the other is expected addresses a different row.
		/// </summary>
		[DispId(301)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object RowBookmark([In] int RowPosition);

		[DispId(302)]
		public virtual extern void RedrawRow([In] int RowPosition);

		[DispId(303)]
		public virtual extern void RedrawCol([In] int ColPosition);

		[DispId(304)]
		public virtual extern void Redraw([In] sgGridRedrawCode GridSection = sgGridRedrawCode.sgRedrawAll);

		[DispId(305)]
		public virtual extern void Update();

		[DispId(306)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object KeyBookmark([In] int RowKey);

		[DispId(307)]
		public virtual extern void RedrawCell([In] int RowPosition, [In] int ColPosition);

		[DispId(308)]
		public virtual extern void Delete();

		[DispId(309)]
		public virtual extern void RefreshGroups([In] sgExpand Expand = sgExpand.sgExpandGroups);

		[DispId(310)]
		public virtual extern void ExpandAll([In] short Levels = -1);

		[DispId(311)]
		public virtual extern void ExpandRow([In] int RowKey, [In] short Levels = -1);

		[DispId(312)]
		public virtual extern void CollapseAll();

		[DispId(313)]
		public virtual extern void CollapseRow([In] int RowKey);

		/// <summary>
		/// The sort arguments travel as an array passed by reference, so the control receives the
		/// caller's array itself.
		/// </summary>
		[DispId(314)]
		public virtual extern void Sort([In] int RowPosStart, [In] int RowPosEnd, [In] ref object[] parameters);

		[DispId(315)]
		public virtual extern void EnsureCellVisible([In] int RowKey, [In][MarshalAs(UnmanagedType.BStr)] string ColKey);
		[DispId(316)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetLayoutString([In] sgLayoutFormat Format);
		[DispId(317)]
		public virtual extern void LoadLayoutFromFile([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] sgLayoutFormat Format);
		[DispId(318)]
		public virtual extern void LoadLayoutFromURL([In][MarshalAs(UnmanagedType.BStr)] string FileURL, [In] sgLayoutFormat Format);

		[DispId(319)]
		public virtual extern void LoadLayoutString([In][MarshalAs(UnmanagedType.BStr)] string LayoutString, [In] sgLayoutFormat Format);

		/// <summary>
		/// CellSeparator defaults to a comma and RowSeparator defaults to an empty string. What an
		/// empty row separator produces is up to the control.
		/// </summary>
		[DispId(320)]
		public virtual extern void ExportData([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] sgDataFormat DataFormat, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");

		[DispId(321)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ExportDataString([In] sgDataFormat DataFormat, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");
		[DispId(322)]
		public virtual extern void ImportData([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] sgDataFormat DataFormat, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");

		[DispId(323)]
		public virtual extern void ImportDataString([In][MarshalAs(UnmanagedType.BStr)] string Data, [In] sgDataFormat DataFormat, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");
		/// <summary>
		/// FirstRowPos and RowCount default to -1. How -1 is interpreted is up to the control.
		/// </summary>
		[DispId(324)]
		public virtual extern void ExportHTML([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] int FirstRowPos = -1, [In] int RowCount = -1, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string HTMLTemplate = "");

		[DispId(325)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ExportHTMLString([In] int FirstRowPos = -1, [In] int RowCount = -1, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string HTMLTemplate = "");

		/// <summary>
		/// X and Y use the container's coordinate aliases. Values must be in the container's units,
		/// not necessarily pixels.
		/// </summary>
		[DispId(326)]
		public virtual extern sgGridHitTest HitTest([In][ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [In][ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y);
		/// <summary>
		/// RowKey, ColKey and CellKind are in/out. They must be initialised before the call, and
		/// the control writes the hit cell back into them.
		/// </summary>
		[DispId(342)]
		public virtual extern sgGridHitTest HitTestEx([In][ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [In][ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y, [In][Out] ref int RowKey, [In][Out][MarshalAs(UnmanagedType.BStr)] ref string ColKey, [In][Out] ref sgCellKind CellKind);

		/// <summary>
		/// TopMostObject is in/out and passed as a variant. Any value the caller puts in is sent to
		/// the control and may be replaced.
		/// </summary>
		[DispId(327)]
		public virtual extern sgGridHitTest HitTestObject([In][ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [In][ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y, [In][Out][MarshalAs(UnmanagedType.Struct)] ref object TopMostObject);

		[DispId(328)]
		public virtual extern void LoadAllRecords();

		[DispId(329)]
		public virtual extern void Scroll([In] int RowCount, [In] int ColCount);

		[DispId(330)]
		public virtual extern void MoveFirst();

		[DispId(331)]
		public virtual extern void MoveLast();

		/// <summary>
		/// This takes a bookmark variant, such as one returned by RowBookmark or KeyBookmark,
		/// rather than a row key or position.
		/// </summary>
		[DispId(332)]
		public virtual extern void MoveRelative([In] int Rows, [In][MarshalAs(UnmanagedType.Struct)] object Bookmark);
		[DispId(333)]
		public virtual extern void MoveNext();

		[DispId(334)]
		public virtual extern void MovePrevious();

		[DispId(335)]
		public virtual extern void MoveToRowKey([In] int RowKey);

		[DispId(336)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGRange CreateRange([In] sgRangeType Type, [In] int Left, [In] int Top, [In] int Right, [In] int Bottom);

		[DispId(337)]
		public virtual extern void RefetchRow([In] int RowKey);

		[DispId(339)]
		public virtual extern void AutoSizeColumns([In] int FirstColPos, [In] int LastColPos);

		[DispId(340)]
		public virtual extern void AutoSizeRows([In] int FirstRowPos, [In] int LastRowPos);

		[DispId(341)]
		public virtual extern void OLEDrag();

		/// <summary>
		/// By default dimension 1 supplies rows and dimension 0 supplies columns, with no page
		/// dimension.
		/// </summary>
		[DispId(338)]
		public virtual extern void LoadArray([In][MarshalAs(UnmanagedType.Struct)] object Array, [In] int RowDim = 1, [In] int ColDim = 0, [In] int PageDim = -1, [In] int CurrPage = 0);

		[DispId(343)]
		public virtual extern void PostMessage([In] int MessageID, [In][MarshalAs(UnmanagedType.Struct)] object Data1, [In][MarshalAs(UnmanagedType.Struct)] object Data2);

		[DispId(344)]
		public virtual extern void CancelEdit();

		[DispId(347)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGStyle GetEffectiveCellStyle([In] int RowKey, [In] int ColIndex);

		/// <summary>
		/// Unlike the let_ setters, this property takes the Effect index along with the picture.
		/// </summary>
		[SpecialName]
		[DispId(348)]
		public virtual extern void set_OLEDropIcons([In] int Effect, [In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] IPictureDisp p1);

		[SpecialName]
		[DispId(162)]
		public virtual extern void let_GroupExpandIcon([In][MarshalAs(UnmanagedType.Struct)] object Res);
		[SpecialName]
		[DispId(163)]
		public virtual extern void let_GroupCollapseIcon([In][MarshalAs(UnmanagedType.Struct)] object Res);
	}

	[Guid("35B30F05-3496-11D3-B734-008048E27A77")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class SGGroupHeadingsClass : IsgGroupHeadings, SGGroupHeadings, IEnumerable
	{
		/// <summary>
		/// -4 is the standard dispatch id for the enumerator. The custom marshaler converts the COM
		/// enumerator to IEnumerator so foreach works over the collection. The assembly name in
		/// MarshalType must resolve at run time.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern IEnumerator GetEnumerator();

		/// <summary>
		/// This removes a group by row key, whereas SGGroupsClass.Remove takes a short index.
		/// </summary>
		[DispId(10)]
		public virtual extern void RemoveGroup([In] int RowKey);
	}

	[Guid("35B30F04-3496-11D3-B734-008048E27A77")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class SGGroupHeadingClass : IsgGroupHeading, SGGroupHeading
	{
		[DispId(20)]
		public virtual extern void Expand([In] short Levels = -1);

		[DispId(21)]
		public virtual extern void Collapse();
	}

	[Guid("5483FE45-2A22-11D3-B729-008048E27A77")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class SGGroupsClass : IsgGroups, SGGroups, IEnumerable
	{
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern IEnumerator GetEnumerator();

		/// <summary>
		/// Column is passed as a variant. DoRefresh defaults to true, so the grid regroups after
		/// every Add unless the caller passes false.
		/// </summary>
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGGroup Add(
			[In][MarshalAs(UnmanagedType.Struct)] object Column,
			[In] sgSortOrder SortOrder = sgSortOrder.sgSortAscending,
			[In] sgSortType SortType = sgSortType.sgSortTypeDefault,
			[In] bool ShowFooter = false,
			[In] bool DoRefresh = true);

		[DispId(11)]
		public virtual extern void Remove([In] short Index);

		[DispId(12)]
		public virtual extern void RemoveAll();

		/// <summary>
		/// The definition is an XML string. GetDefinition returns the current one in the same
		/// string form.
		/// </summary>
		[DispId(13)]
		public virtual extern void SetDefinition([In][MarshalAs(UnmanagedType.BStr)] string XMLDefinition);

		[DispId(14)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetDefinition();
	}
}
