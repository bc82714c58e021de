/*
 * Binds managed code to the grid control and its group collections through COM. Every member is
 * `extern` and has no managed body: the runtime forwards each call to the underlying COM object by
 * the dispatch id on the member. Members that take an int name either a row key or a row position,
 * and the two are not interchangeable. Bookmarks from RowBookmark or KeyBookmark feed
 * MoveRelative. Groups added through SGGroupsClass.Add are later regrouped with
 * SGGridClass.RefreshGroups and expanded or collapsed row by row through ExpandRow, CollapseRow or
 * SGGroupHeadingClass.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace MidaVan
{
	/// <summary>
	/// ComSourceInterfaces names the event interface the grid raises through, and
	/// ClassInterfaceType.None means the class exposes only the interfaces it lists. The FLicensed
	/// and FControl flags mark it as a licensed ActiveX control, so creating it outside a licensed
	/// host can fail at the COM layer.
	/// </summary>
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

		/// <summary>
		/// Font below uses the same DispId 48. This method is the by-value put of that property,
		/// while the property's own setter is the by-reference put, so both paths reach one
		/// property on the control.
		/// </summary>
		[SpecialName]
		[DispId(48)]
		public virtual extern void let_Font([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp Res);

		/// <summary>
		/// C# has no named indexed properties, so the parameterised getter appears as a get_ method
		/// that takes the row. get_IsColVisible follows the same form for columns.
		/// </summary>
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

		/// <summary>
		/// Unlike get_Cell, this addresses the column by integer index rather than by string key,
		/// while the row is still a key.
		/// </summary>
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

		/// <summary>
		/// Both arguments are positions, so the cell returned can change after sorting or grouping
		/// even when the same numbers are passed.
		/// </summary>
		[SpecialName]
		[DispId(140)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGCell get_CellAt([In] int RowPosition, [In] int ColPosition);

		/// <summary>
		/// This uses the same key pair as get_Cell and hands the cell back as an OLE picture object
		/// rather than as a cell object.
		/// </summary>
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

		/// <summary>
		/// RedrawRow and RedrawCol below take positions, not keys.
		/// </summary>
		[DispId(302)]
		public virtual extern void RedrawRow([In] int RowPosition);

		[DispId(303)]
		public virtual extern void RedrawCol([In] int ColPosition);

		/// <summary>
		/// The default, sgRedrawAll, is 0, so a call with no argument passes 0.
		/// </summary>
		[DispId(304)]
		public virtual extern void Redraw([In] sgGridRedrawCode GridSection = sgGridRedrawCode.sgRedrawAll);

		[DispId(305)]
		public virtual extern void Update();

		/// <summary>
		/// This returns the same kind of bookmark variant as RowBookmark, but it looks the row up
		/// by key, so the bookmark stays tied to the row rather than to a place in the view.
		/// </summary>
		[DispId(306)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object KeyBookmark([In] int RowKey);

		/// <summary>
		/// Row and column are both positions, as in get_CellAt.
		/// </summary>
		[DispId(307)]
		public virtual extern void RedrawCell([In] int RowPosition, [In] int ColPosition);

		[DispId(308)]
		public virtual extern void Delete();

		/// <summary>
		/// The default, sgExpandGroups, is 0. sgExpandOpen and sgExpandSame pass 1 and 2.
		/// </summary>
		[DispId(309)]
		public virtual extern void RefreshGroups([In] sgExpand Expand = sgExpand.sgExpandGroups);

		/// <summary>
		/// Levels defaults to -1, and ExpandRow and SGGroupHeadingClass.Expand share that default.
		/// How many levels -1 opens is decided by the control.
		/// </summary>
		[DispId(310)]
		public virtual extern void ExpandAll([In] short Levels = -1);

		/// <summary>
		/// This targets a row by key. CollapseRow below takes a key as well.
		/// </summary>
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
		public virtual extern void Sort([In] int RowPosStart, [In] int RowPosEnd, [In][Out] ref object[] parameters);

		/// <summary>
		/// This takes the row by key and the column by string key, the same addressing as get_Cell.
		/// </summary>
		[DispId(315)]
		public virtual extern void EnsureCellVisible([In] int RowKey, [In][MarshalAs(UnmanagedType.BStr)] string ColKey);
		/// <summary>
		/// The layout travels as a string in the chosen format, and LoadLayoutString takes a format
		/// argument of the same type.
		/// </summary>
		[DispId(316)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetLayoutString([In] sgLayoutFormat Format);
		/// <summary>
		/// LoadLayoutFromFile and LoadLayoutFromURL differ only in where the layout text is read
		/// from. Both take the same format argument.
		/// </summary>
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

		/// <summary>
		/// The defaults here match ExportData, so the only difference is that the text is returned
		/// rather than written to FilePath.
		/// </summary>
		[DispId(321)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ExportDataString([In] sgDataFormat DataFormat, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");
		/// <summary>
		/// The separator defaults match ExportData. A file exported with the default separators can
		/// therefore be imported with the same call shape.
		/// </summary>
		[DispId(322)]
		public virtual extern void ImportData([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] sgDataFormat DataFormat, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");

		[DispId(323)]
		public virtual extern void ImportDataString([In][MarshalAs(UnmanagedType.BStr)] string Data, [In] sgDataFormat DataFormat, [In][MarshalAs(UnmanagedType.BStr)] string CellSeparator = ",", [In][MarshalAs(UnmanagedType.BStr)] string RowSeparator = "");
		/// <summary>
		/// FirstRowPos and RowCount default to -1. How -1 is interpreted is up to the control.
		/// </summary>
		[DispId(324)]
		public virtual extern void ExportHTML([In][MarshalAs(UnmanagedType.BStr)] string FilePath, [In] int FirstRowPos = -1, [In] int RowCount = -1, [In] sgExportFlag Flags = sgExportFlag.sgExportDefault, [In][MarshalAs(UnmanagedType.BStr)] string HTMLTemplate = "");

		/// <summary>
		/// The row range and template defaults match ExportHTML, and the HTML is returned as a
		/// string rather than written to a file.
		/// </summary>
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

		/// <summary>
		/// The navigation methods from MoveFirst to MoveToRowKey move the current row. Only
		/// MoveRelative and MoveToRowKey take an argument that names a row.
		/// </summary>
		[DispId(328)]
		public virtual extern void LoadAllRecords();

		/// <summary>
		/// RowCount and ColCount here are amounts to scroll by. They are not the read-only RowCount
		/// and ColCount properties of the grid.
		/// </summary>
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

		/// <summary>
		/// This takes a row key, so it reaches the same row regardless of the current sort order.
		/// </summary>
		[DispId(335)]
		public virtual extern void MoveToRowKey([In] int RowKey);

		/// <summary>
		/// The first argument is an sgRangeType value (0 cell, 1 row, 2 column range), followed by
		/// the four bounds in left, top, right, bottom order. The result is the same SGRange
		/// interface that ExportRange returns.
		/// </summary>
		[DispId(336)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGRange CreateRange([In] sgRangeType Type, [In] int Left, [In] int Top, [In] int Right, [In] int Bottom);

		/// <summary>
		/// This refreshes a single row by key.
		/// </summary>
		[DispId(337)]
		public virtual extern void RefetchRow([In] int RowKey);

		/// <summary>
		/// AutoSizeColumns and AutoSizeRows each take a first and last position, as an
		/// inclusive-looking pair of bounds whose handling is up to the control.
		/// </summary>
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

		/// <summary>
		/// Data1 and Data2 are passed as variants, so any value that marshals to a VARIANT can be
		/// sent with the message id.
		/// </summary>
		[DispId(343)]
		public virtual extern void PostMessage([In] int MessageID, [In][MarshalAs(UnmanagedType.Struct)] object Data1, [In][MarshalAs(UnmanagedType.Struct)] object Data2);

		[DispId(344)]
		public virtual extern void CancelEdit();

		/// <summary>
		/// The row is a key and the column is an integer index, the same pair that get_ValueEx
		/// uses.
		/// </summary>
		[DispId(347)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern SGStyle GetEffectiveCellStyle([In] int RowKey, [In] int ColIndex);

		/// <summary>
		/// Unlike the let_ setters, this property takes the Effect index along with the picture.
		/// </summary>
		[SpecialName]
		[DispId(348)]
		public virtual extern void set_OLEDropIcons([In] int Effect, [In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] IPictureDisp p1);

		/// <summary>
		/// The icon is passed as a variant. let_GroupCollapseIcon below uses the same form for the
		/// opposite state.
		/// </summary>
		[SpecialName]
		[DispId(162)]
		public virtual extern void let_GroupExpandIcon([In][MarshalAs(UnmanagedType.Struct)] object Res);
		[SpecialName]
		[DispId(163)]
		public virtual extern void let_GroupCollapseIcon([In][MarshalAs(UnmanagedType.Struct)] object Res);

		/// <summary>
		/// Colours cross as unsigned 32-bit values. ColorEven and ColorOdd pair with EvenOddStyle,
		/// whose sgEvenOddSolid value is 1.
		/// </summary>
		[DispId(29)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint ColorEven { [DispId(29)] get; [DispId(29)] set; }

		[DispId(30)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint ColorOdd { [DispId(30)] get; [DispId(30)] set; }

		[DispId(31)]
		public virtual extern sgResizeAnimation UserResizeAnimate { [DispId(31)] get; [DispId(31)] set; }

		/// <summary>
		/// Read-only, so no setter reaches the control through DispId 32.
		/// </summary>
		[DispId(32)]
		public virtual extern string Version { [DispId(32)] get; }

		[DispId(33)]
		public virtual extern sgUserResizing UserResizing { [DispId(33)] get; [DispId(33)] set; }

		/// <summary>
		/// RowHeightMin, RowHeightMax, ColWidthMin and ColWidthMax are floats, the same type as
		/// DefaultRowHeight and DefaultColWidth.
		/// </summary>
		[DispId(34)]
		public virtual extern float RowHeightMin { [DispId(34)] get; [DispId(34)] set; }

		[DispId(35)]
		public virtual extern float RowHeightMax { [DispId(35)] get; [DispId(35)] set; }

		[DispId(36)]
		public virtual extern float ColWidthMin { [DispId(36)] get; [DispId(36)] set; }

		[DispId(37)]
		public virtual extern float ColWidthMax { [DispId(37)] get; [DispId(37)] set; }

		/// <summary>
		/// Takes an sgUserRowColDrag value, where sgDragNone is 0 and sgBoth is 2.
		/// </summary>
		[DispId(38)]
		public virtual extern sgUserRowColDrag UserDragging { [DispId(38)] get; [DispId(38)] set; }

		[DispId(39)]
		public virtual extern sgUserRowColHide UserHiding { [DispId(39)] get; [DispId(39)] set; }

		[DispId(40)]
		public virtual extern bool RedrawEnabled { [DispId(40)] get; [DispId(40)] set; }

		[DispId(41)]
		public virtual extern float CellPadding { [DispId(41)] get; [DispId(41)] set; }

		[DispId(44)]
		public virtual extern sgCellBkgStyle CellBkgStyle { [DispId(44)] get; [DispId(44)] set; }

		[DispId(46)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint CellBackColor { [DispId(46)] get; [DispId(46)] set; }

		[DispId(47)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint CellForeColor { [DispId(47)] get; [DispId(47)] set; }

		/// <summary>
		/// This shares DispId 48 with let_Font. The property form is used for ordinary get and set.
		/// </summary>
		[DispId(48)]
		[ComAliasName("stdole.IFontDisp")]
		public virtual extern IFontDisp Font { [DispId(48)] get; [DispId(48)] set; }

		[DispId(49)]
		public virtual extern sgFocusRect FocusRect { [DispId(49)] get; [DispId(49)] set; }

		[DispId(50)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint FocusRectColor { [DispId(50)] get; [DispId(50)] set; }

		[DispId(51)]
		public virtual extern int FocusRectLineWidth { [DispId(51)] get; [DispId(51)] set; }

		/// <summary>
		/// RowCount and ColCount are read-only here, while DataRowCount further down also has a
		/// setter.
		/// </summary>
		[DispId(52)]
		public virtual extern int RowCount { [DispId(52)] get; }

		[DispId(53)]
		public virtual extern int ColCount { [DispId(53)] get; }

		[DispId(54)]
		public virtual extern sgNavigationWrapMode NavigationWrapMode { [DispId(54)] get; [DispId(54)] set; }

		[DispId(55)]
		public virtual extern bool SkipReadOnly { [DispId(55)] get; [DispId(55)] set; }

		/// <summary>
		/// Row and Col are read-write and move the current cell when set. Whether they hold keys or
		/// positions is not shown by the signature.
		/// </summary>
		[DispId(58)]
		public virtual extern int Row { [DispId(58)] get; [DispId(58)] set; }

		[DispId(59)]
		public virtual extern int Col { [DispId(59)] get; [DispId(59)] set; }

		[DispId(60)]
		public virtual extern float DefaultColWidth { [DispId(60)] get; [DispId(60)] set; }

		[DispId(61)]
		public virtual extern float DefaultRowHeight { [DispId(61)] get; [DispId(61)] set; }

		/// <summary>
		/// ClientWidth and ClientHeight are floats with getters only.
		/// </summary>
		[DispId(62)]
		public virtual extern float ClientWidth { [DispId(62)] get; }

		[DispId(63)]
		public virtual extern float ClientHeight { [DispId(63)] get; }

		[DispId(66)]
		public virtual extern int MouseCol { [DispId(66)] get; }

		[DispId(67)]
		public virtual extern int MouseRow { [DispId(67)] get; }

		[DispId(68)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint CellsBorderColor { [DispId(68)] get; [DispId(68)] set; }

		/// <summary>
		/// Takes an sgDataMode value. sgdmData is 0, so an uninitialised value selects bound data.
		/// </summary>
		[DispId(69)]
		public virtual extern sgDataMode DataMode { [DispId(69)] get; [DispId(69)] set; }

		[DispId(70)]
		public virtual extern bool RowNumbering { [DispId(70)] get; [DispId(70)] set; }

		/// <summary>
		/// Value is an untyped variant. The cell-specific form is get_ValueEx and set_ValueEx,
		/// which take a row key and a column index.
		/// </summary>
		[DispId(71)]
		public virtual extern object Value { [DispId(71)] get; [DispId(71)] set; }

		[DispId(72)]
		public virtual extern bool EqualRowHeight { [DispId(72)] get; [DispId(72)] set; }

		[DispId(73)]
		public virtual extern bool EqualColWidth { [DispId(73)] get; [DispId(73)] set; }

		/// <summary>
		/// Columns, Styles, Rows, Selection, Groups and CellStyleConditions hand back the
		/// collection interfaces defined alongside these classes. Groups is the one backed by
		/// SGGroupsClass.
		/// </summary>
		[DispId(74)]
		public virtual extern SGColumns Columns { [DispId(74)] get; }

		[DispId(75)]
		public virtual extern SGStyles Styles { [DispId(75)] get; }

		[DispId(110)]
		public virtual extern bool CellsBorderVisible { [DispId(110)] get; [DispId(110)] set; }

		/// <summary>
		/// DataSource is an untyped object, so any COM-visible value can be assigned. What the grid
		/// accepts is decided by the control.
		/// </summary>
		[DispId(76)]
		public virtual extern object DataSource { [DispId(76)] get; [DispId(76)] set; }

		/// <summary>
		/// This uses DispId 64, one below get_IsRowVisible at 65, and takes a column.
		/// </summary>
		[SpecialName]
		[DispId(64)]
		public virtual extern bool get_IsColVisible([In] int Col);

		[DispId(77)]
		public virtual extern SGRows Rows { [DispId(77)] get; }

		[DispId(78)]
		public virtual extern SGSelection Selection { [DispId(78)] get; }

		[DispId(79)]
		public virtual extern SGGroups Groups { [DispId(79)] get; }

		[DispId(80)]
		public virtual extern SGStyleConditions CellStyleConditions { [DispId(80)] get; }

		/// <summary>
		/// DataRowCount has a setter, unlike RowCount.
		/// </summary>
		[DispId(81)]
		public virtual extern int DataRowCount { [DispId(81)] get; [DispId(81)] set; }

		[DispId(82)]
		public virtual extern bool AutoResizeHeadings { [DispId(82)] get; [DispId(82)] set; }

		[DispId(83)]
		public virtual extern bool GroupByBoxVisible { [DispId(83)] get; [DispId(83)] set; }

		[DispId(84)]
		public virtual extern string GroupByBoxText { [DispId(84)] get; [DispId(84)] set; }

		/// <summary>
		/// TopRow and LeftCol are read-write and set what the view starts at.
		/// </summary>
		[DispId(85)]
		public virtual extern int TopRow { [DispId(85)] get; [DispId(85)] set; }

		[DispId(86)]
		public virtual extern int LeftCol { [DispId(86)] get; [DispId(86)] set; }

		[DispId(87)]
		public virtual extern bool ColumnClickSort { [DispId(87)] get; [DispId(87)] set; }

		[DispId(88)]
		public virtual extern bool AllowEdit { [DispId(88)] get; [DispId(88)] set; }

		[DispId(89)]
		public virtual extern bool AllowDelete { [DispId(89)] get; [DispId(89)] set; }

		[DispId(90)]
		public virtual extern bool AllowAddNew { [DispId(90)] get; [DispId(90)] set; }

		[DispId(91)]
		public virtual extern sgSelectionMode SelectionMode { [DispId(91)] get; [DispId(91)] set; }

		[DispId(92)]
		public virtual extern sgMultiSelect MultiSelect { [DispId(92)] get; [DispId(92)] set; }

		[DispId(93)]
		public virtual extern bool FitLastColumn { [DispId(93)] get; [DispId(93)] set; }

		[DispId(94)]
		public virtual extern sgEvenOddStyle EvenOddStyle { [DispId(94)] get; [DispId(94)] set; }

		[DispId(95)]
		public virtual extern SGPrintSettings PrintSettings { [DispId(95)] get; }

		[DispId(96)]
		public virtual extern bool HeadingWordWrap { [DispId(96)] get; [DispId(96)] set; }

		[DispId(97)]
		public virtual extern int HeadingColCount { [DispId(97)] get; [DispId(97)] set; }

		[DispId(98)]
		public virtual extern int HeadingRowCount { [DispId(98)] get; [DispId(98)] set; }

		[DispId(99)]
		public virtual extern sgCellTip CellTips { [DispId(99)] get; [DispId(99)] set; }

		[DispId(100)]
		public virtual extern int CellTipsDelay { [DispId(100)] get; [DispId(100)] set; }

		[DispId(101)]
		public virtual extern sgPicAlignment BkgPictureAlignment { [DispId(101)] get; [DispId(101)] set; }

		/// <summary>
		/// Takes an sgScrollBar value, whose only named member is sgScrollBarsBoth at 3.
		/// </summary>
		[DispId(102)]
		public virtual extern sgScrollBar ScrollBars { [DispId(102)] get; [DispId(102)] set; }

		[DispId(103)]
		public virtual extern sgScrollTip ScrollBarTips { [DispId(103)] get; [DispId(103)] set; }

		[DispId(104)]
		public virtual extern bool ScrollBarTrack { [DispId(104)] get; [DispId(104)] set; }

		[DispId(105)]
		public virtual extern SGCell CurrentCell { [DispId(105)] get; }

		[DispId(106)]
		public virtual extern sgGridLineStyle GridLines { [DispId(106)] get; [DispId(106)] set; }

		[DispId(107)]
		[ComAliasName("System.UInt32")]
		public virtual extern uint GridLinesColor { [DispId(107)] get; [DispId(107)] set; }

		/// <summary>
		/// Takes an sgAutoResize value, numbered from 1, so 0 has no name.
		/// </summary>
		[DispId(108)]
		public virtual extern sgAutoResize AutoResize { [DispId(108)] get; [DispId(108)] set; }

		/// <summary>
		/// FrozenColCount and FrozenRowCount are plain integer counts with getters and setters.
		/// </summary>
		[DispId(109)]
		public virtual extern int FrozenColCount { [DispId(109)] get; [DispId(109)] set; }

		[DispId(111)]
		public virtual extern int FrozenRowCount { [DispId(111)] get; [DispId(111)] set; }

		[DispId(112)]
		public virtual extern int VisibleRows { [DispId(112)] get; }

		/// <summary>
		/// This returns the same SGRange interface that CreateRange produces.
		/// </summary>
		[DispId(113)]
		public virtual extern SGRange ExportRange { [DispId(113)] get; }

		/// <summary>
		/// This returns SGArray, whose interface carries a CoClass attribute, so an array object
		/// can also be made standalone with new SGArray().
		/// </summary>
		[DispId(114)]
		public virtual extern SGArray Array { [DispId(114)] get; }
	}

	/// <summary>
	/// Implementing IEnumerable through the DispId -4 method below lets C# iterate the group
	/// headings with foreach.
	/// </summary>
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

	/// <summary>
	/// Expand and Collapse act on this one heading. SGGridClass.ExpandRow and CollapseRow reach a
	/// group row by key instead.
	/// </summary>
	[Guid("35B30F04-3496-11D3-B734-008048E27A77")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class SGGroupHeadingClass : IsgGroupHeading, SGGroupHeading
	{
		/// <summary>
		/// Levels defaults to -1, the same default that SGGridClass.ExpandAll and ExpandRow use.
		/// </summary>
		[DispId(20)]
		public virtual extern void Expand([In] short Levels = -1);

		[DispId(21)]
		public virtual extern void Collapse();
	}

	/// <summary>
	/// Each group returned by Add or the indexer is an SGGroup, whose interface exposes the
	/// grouping column, calculations and footer settings.
	/// </summary>
	[Guid("5483FE45-2A22-11D3-B729-008048E27A77")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class SGGroupsClass : IsgGroups, SGGroups, IEnumerable
	{
		/// <summary>
		/// This uses the same enumerator marshaler as SGGroupHeadingsClass, so foreach works the
		/// same way over groups.
		/// </summary>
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

		/// <summary>
		/// Index is a short, so only values from -32768 to 32767 can be passed. The indexer below
		/// instead takes a variant.
		/// </summary>
		[DispId(11)]
		public virtual extern void Remove([In] short Index);

		/// <summary>
		/// RemoveAll takes no arguments and clears every group in one call, unlike Remove, which
		/// takes one index at a time.
		/// </summary>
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

		/// <summary>
		/// DispId 0 is the standard dispatch id for a default member, so this indexer is what a
		/// bare index such as groups[0] calls. Index is a variant, so an int or a string can be
		/// passed.
		/// </summary>
		[DispId(0)]
		public virtual extern SGGroup this[[In()] object Index] { [DispId(0)] get; }

		/// <summary>
		/// Count is read-only. It is an int, while Remove takes a short index.
		/// </summary>
		[DispId(15)]
		public virtual extern int Count { [DispId(15)] get; }
	}
}
