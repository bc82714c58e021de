/*
 * Declares the managed COM interop surface for a grid component: a filter collection (IsgFilters),
 * the grid's main interface (IsgGrid) and a two-method drawing interface (IsgGridCustomDraw).
 * Nothing here has a body. Each call made through a reference cast to one of these interfaces is
 * forwarded by the runtime's COM interop layer to the component. IsgFilters and IsgGrid carry no
 * InterfaceType attribute, so they are treated as dual: late-bound callers reach a member by its
 * DispId, and early-bound callers reach it by a vtable slot fixed by declaration order. IsgGrid
 * also hands out the component's other objects (columns, rows, styles, selection, groups, ranges)
 * through get-only properties and factory methods. IsgGridCustomDraw is IUnknown-based and has no
 * DispIds, so its methods are found by slot alone.
 */
namespace MidaVan {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    /// <summary>
    /// IsgFilters Interface
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("CB0EF935-3104-4A0E-A5CB-42611D29A7C1")]
    [System.Runtime.InteropServices.TypeLibType((short)(4288))]
    public interface IsgFilters : System.Collections.IEnumerable {
        
        /// <summary>
        /// DispId -4 is the standard COM enumerator id. The custom marshaler wraps the IEnumVARIANT
        /// returned by the component as a managed IEnumerator, so foreach over the collection
        /// works. The "new" modifier is required because this method hides
        /// IEnumerable.GetEnumerator.
        /// </summary>
        [System.Runtime.InteropServices.DispId(-4)]
        [System.Runtime.InteropServices.TypeLibFunc(((short)(65)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// SearchFlags falls back to sgSearchDefault when omitted, so existing callers keep their
        /// behaviour if the enum gains members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(20)]
        void Apply([System.Runtime.InteropServices.In()] sgFilterAction Action, [System.Runtime.InteropServices.In()] sgSearchFlag SearchFlags = sgSearchFlag.sgSearchDefault);
        
        /// <summary>
        /// ClearMarkers takes the same sgFilterAction type as Apply, but it has no search-flag
        /// argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(21)]
        void ClearMarkers([System.Runtime.InteropServices.In()] sgFilterAction Action);
        
        /// <summary>
        /// EnableAll and DisableAll act on the collection as a whole and take no arguments. Their
        /// DispIds, 22 and 23, must match the component's type library, because a late-bound caller
        /// finds the method by that number alone.
        /// </summary>
        [System.Runtime.InteropServices.DispId(22)]
        void EnableAll();
        
        /// <summary>
        /// Declaration order matters as much as the DispId. Early-bound calls on this dual
        /// interface use vtable slots assigned in the order the members appear, so moving or
        /// inserting a member shifts every later slot.
        /// </summary>
        [System.Runtime.InteropServices.DispId(23)]
        void DisableAll();
        
        /// <summary>
        /// Add returns the new SGFilter as an interface pointer. Val2 is marked Optional with no
        /// default value. When a C# caller omits it, the compiler passes Type.Missing, which COM
        /// interop sends as a missing-argument VARIANT rather than as null. Val1 and Val2 both
        /// travel as VARIANTs, so any automation-compatible value can be given.
        /// </summary>
        [System.Runtime.InteropServices.DispId(24)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        SGFilter Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilterName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColKey, [System.Runtime.InteropServices.In()] sgOperator Op, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val1, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val2);
        
        /// <summary>
        /// Index is a VARIANT, so the caller chooses which value type to pass. How that value is
        /// matched to a filter is decided inside the component.
        /// </summary>
        [System.Runtime.InteropServices.DispId(25)]
        void Remove([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// RemoveAll clears the collection in a single call instead of a loop of Remove calls.
        /// </summary>
        [System.Runtime.InteropServices.DispId(26)]
        void RemoveAll();
        
        /// <summary>
        /// The definition travels as a single BStr and GetDefinition returns the same kind of
        /// string, so the two can be paired to save and restore the filter set.
        /// </summary>
        [System.Runtime.InteropServices.DispId(27)]
        void SetDefinition([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string XMLDefinition);
        
        /// <summary>
        /// GetDefinition's BStr result is converted to a managed string, and the interop layer
        /// frees the BStr, so no manual release is needed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(28)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDefinition();
    }
    
    /// <summary>
    /// IsgGrid Interface
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("F273D624-6DB9-4FBC-A207-BEF993D8295B")]
    [System.Runtime.InteropServices.TypeLibType((short)(4288))]
    public interface IsgGrid {
        
        /// <summary>
        /// The let_ prefix marks a by-value property put. It takes an IFontDisp, so a managed Font
        /// has to be converted to an OLE font before it is passed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(20)]
        void let_HeadingFont([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasName("stdole.IFontDisp")] stdole.IFontDisp Res);
        
        /// <summary>
        /// let_Font and the Font property share DispId 48. let_Font is the by-value put. The
        /// property's setter on an interface-typed value is the by-reference put, so both kinds of
        /// assignment reach the same property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(48)]
        void let_Font([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasName("stdole.IFontDisp")] stdole.IFontDisp Res);
        
        /// <summary>
        /// C# interfaces cannot declare named indexed properties. This parameterised property get
        /// is therefore a plain method with a get_ prefix that takes the row as an argument. It
        /// returns a marshalled bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(65)]
        bool get_IsRowVisible([System.Runtime.InteropServices.In()] int Row);
        
        /// <summary>
        /// The setter and the getter share DispId 142 because they are the put and get halves of
        /// one indexed property. Both must keep the same id and the same index parameters.
        /// </summary>
        [System.Runtime.InteropServices.DispId(142)]
        void set_ValueEx([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] int ColIndex, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Res);
        
        /// <summary>
        /// The returned VARIANT arrives as object. Callers must cast or convert it according to the
        /// column's data.
        /// </summary>
        [System.Runtime.InteropServices.DispId(142)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_ValueEx([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] int ColIndex);
        
        /// <summary>
        /// get_Cell addresses a cell by the int RowKey and the string ColKey, whereas get_CellAt
        /// takes two int positions. CellKind defaults to sgCellStandard, and that default is
        /// compiled into each calling site.
        /// </summary>
        [System.Runtime.InteropServices.DispId(119)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        SGCell get_Cell([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColKey, [System.Runtime.InteropServices.In()] sgCellKind CellKind = sgCellKind.sgCellStandard);
        
        /// <summary>
        /// Positions here and keys elsewhere are all plain ints, so the compiler cannot catch a key
        /// passed where a position is expected.
        /// </summary>
        [System.Runtime.InteropServices.DispId(140)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        SGCell get_CellAt([System.Runtime.InteropServices.In()] int RowPosition, [System.Runtime.InteropServices.In()] int ColPosition);
        
        /// <summary>
        /// The result is a COM IPictureDisp, not a managed image, so using it with managed imaging
        /// types needs an OLE picture conversion first.
        /// </summary>
        [System.Runtime.InteropServices.DispId(121)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [return: System.Runtime.InteropServices.ComAliasName("stdole.IPictureDisp")]
        stdole.IPictureDisp get_CellAsPicture([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColKey);
        
        /// <summary>
        /// DispId -552 is the standard id for showing an about box.
        /// </summary>
        [System.Runtime.InteropServices.DispId(-552)]
        void AboutBox();
        
        /// <summary>
        /// ReBind takes no arguments and returns nothing. As with the other void members, a failing
        /// HRESULT from the component surfaces as a COMException thrown by the interop layer.
        /// </summary>
        [System.Runtime.InteropServices.DispId(300)]
        void ReBind();
        
        /// <summary>
        /// The bookmark comes back as a VARIANT. It is meant to be handed back unchanged, for
        /// example to MoveRelative.
        /// </summary>
        [System.Runtime.InteropServices.DispId(301)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object RowBookmark([System.Runtime.InteropServices.In()] int RowPosition);
        
        /// <summary>
        /// RedrawRow, RedrawCol and RedrawCell take positions, unlike RefetchRow, ExpandRow and
        /// CollapseRow, which take a RowKey.
        /// </summary>
        [System.Runtime.InteropServices.DispId(302)]
        void RedrawRow([System.Runtime.InteropServices.In()] int RowPosition);
        
        /// <summary>
        /// RedrawCol repaints by column position, the counterpart of RedrawRow. Redraw covers
        /// larger sections through sgGridRedrawCode.
        /// </summary>
        [System.Runtime.InteropServices.DispId(303)]
        void RedrawCol([System.Runtime.InteropServices.In()] int ColPosition);
        
        /// <summary>
        /// GridSection defaults to sgRedrawAll, so a call with no argument repaints the whole grid.
        /// </summary>
        [System.Runtime.InteropServices.DispId(304)]
        void Redraw([System.Runtime.InteropServices.In()] sgGridRedrawCode GridSection = sgGridRedrawCode.sgRedrawAll);
        
        /// <summary>
        /// Update takes no arguments. Any effect it has is on state held inside the component.
        /// </summary>
        [System.Runtime.InteropServices.DispId(305)]
        void Update();
        
        /// <summary>
        /// KeyBookmark takes a RowKey where RowBookmark takes a RowPosition. Both return their
        /// bookmark as an object, and MoveRelative accepts either one as its Bookmark argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(306)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object KeyBookmark([System.Runtime.InteropServices.In()] int RowKey);
        
        /// <summary>
        /// RedrawCell takes the row position first and the column position second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(307)]
        void RedrawCell([System.Runtime.InteropServices.In()] int RowPosition, [System.Runtime.InteropServices.In()] int ColPosition);

        /// <summary>
        /// Delete takes no target argument, so what it acts on is decided by state held inside the
        /// component.
        /// </summary>
        [System.Runtime.InteropServices.DispId(308)]
        void Delete();
        
        /// <summary>
        /// Expand defaults to sgExpandGroups when omitted. Like the other defaults in this file,
        /// the value is copied into callers at compile time, so changing it here affects a caller
        /// only after that caller is rebuilt.
        /// </summary>
        [System.Runtime.InteropServices.DispId(309)]
        void RefreshGroups([System.Runtime.InteropServices.In()] sgExpand Expand = sgExpand.sgExpandGroups);
        
        /// <summary>
        /// Levels defaults to -1 when omitted. Any other value is passed through to the component
        /// as given.
        /// </summary>
        [System.Runtime.InteropServices.DispId(310)]
        void ExpandAll([System.Runtime.InteropServices.In()] short Levels = -1);
        
        /// <summary>
        /// ExpandRow has the same Levels default of -1 as ExpandAll and adds the RowKey of the
        /// target row.
        /// </summary>
        [System.Runtime.InteropServices.DispId(311)]
        void ExpandRow([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] short Levels = -1);
        
        /// <summary>
        /// CollapseAll has no Levels parameter, unlike ExpandAll.
        /// </summary>
        [System.Runtime.InteropServices.DispId(312)]
        void CollapseAll();
        
        /// <summary>
        /// CollapseRow takes a RowKey and no Levels argument, unlike ExpandRow.
        /// </summary>
        [System.Runtime.InteropServices.DispId(313)]
        void CollapseRow([System.Runtime.InteropServices.In()] int RowKey);

        /// <summary>
        /// The parameter array is passed by ref, so the callee may replace or resize it. Callers
        /// should read it again after the call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(314)]
        void Sort([System.Runtime.InteropServices.In()] int RowPosStart, [System.Runtime.InteropServices.In()] int RowPosEnd, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref object[] parameters);
        
        /// <summary>
        /// EnsureCellVisible names the cell with the same RowKey and ColKey pair that get_Cell and
        /// get_CellAsPicture take.
        /// </summary>
        [System.Runtime.InteropServices.DispId(315)]
        void EnsureCellVisible([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColKey);
        
        /// <summary>
        /// A string from GetLayoutString can be passed back to LoadLayoutString together with the
        /// sgLayoutFormat value used to produce it, since both members take that enum.
        /// </summary>
        [System.Runtime.InteropServices.DispId(316)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetLayoutString([System.Runtime.InteropServices.In()] sgLayoutFormat Format);
        
        /// <summary>
        /// LoadLayoutFromFile, LoadLayoutFromURL and LoadLayoutString take a path, a URL and the
        /// layout text respectively, and each also requires an sgLayoutFormat.
        /// </summary>
        [System.Runtime.InteropServices.DispId(317)]
        void LoadLayoutFromFile([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath, [System.Runtime.InteropServices.In()] sgLayoutFormat Format);
        
        /// <summary>
        /// FileURL is passed through as a BStr unchanged. Fetching it is left to the component.
        /// </summary>
        [System.Runtime.InteropServices.DispId(318)]
        void LoadLayoutFromURL([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileURL, [System.Runtime.InteropServices.In()] sgLayoutFormat Format);
        
        /// <summary>
        /// LoadLayoutString takes the layout text directly, so no file or URL access is involved on
        /// the managed side.
        /// </summary>
        [System.Runtime.InteropServices.DispId(319)]
        void LoadLayoutString([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LayoutString, [System.Runtime.InteropServices.In()] sgLayoutFormat Format);
        
        /// <summary>
        /// The defaults here for Flags and the two separators are C# optional-parameter values
        /// written into each call site. Editing them changes behaviour only for callers that are
        /// recompiled.
        /// </summary>
        [System.Runtime.InteropServices.DispId(320)]
        void ExportData([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath, [System.Runtime.InteropServices.In()] sgDataFormat DataFormat, [System.Runtime.InteropServices.In()] sgExportFlag Flags = sgExportFlag.sgExportDefault, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CellSeparator = ",", [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RowSeparator = "");
        
        /// <summary>
        /// ExportDataString takes the same arguments as ExportData except FilePath, and it returns
        /// the exported text as a managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(321)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string ExportDataString([System.Runtime.InteropServices.In()] sgDataFormat DataFormat, [System.Runtime.InteropServices.In()] sgExportFlag Flags = sgExportFlag.sgExportDefault, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CellSeparator = ",", [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RowSeparator = "");
        
        /// <summary>
        /// ImportData declares its defaults with the Optional and DefaultParameterValue attributes
        /// instead of "= value" syntax. C# treats both forms alike, so omitting CellSeparator
        /// passes ",".
        /// </summary>
        [System.Runtime.InteropServices.DispId(322)]
        void ImportData([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath, [System.Runtime.InteropServices.In()] sgDataFormat DataFormat, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValue(",")] string CellSeparator, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValue("")] string RowSeparator);
        
        /// <summary>
        /// ImportDataString is the string-input counterpart of ImportData. Text from
        /// ExportDataString can be fed back with the same DataFormat and separators.
        /// </summary>
        [System.Runtime.InteropServices.DispId(323)]
        void ImportDataString([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Data, [System.Runtime.InteropServices.In()] sgDataFormat DataFormat, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValue(",")] string CellSeparator, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValue("")] string RowSeparator);
        
        /// <summary>
        /// FirstRowPos and RowCount default to -1, and that value is forwarded unchanged when the
        /// arguments are omitted.
        /// </summary>
        [System.Runtime.InteropServices.DispId(324)]
        void ExportHTML([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath, [System.Runtime.InteropServices.In()] int FirstRowPos = -1, [System.Runtime.InteropServices.In()] int RowCount = -1, [System.Runtime.InteropServices.In()] sgExportFlag Flags = sgExportFlag.sgExportDefault, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string HTMLTemplate = "");
        
        /// <summary>
        /// ExportHTMLString has the same parameters as ExportHTML minus FilePath, with the same -1
        /// defaults, and returns the HTML as a string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(325)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string ExportHTMLString([System.Runtime.InteropServices.In()] int FirstRowPos = -1, [System.Runtime.InteropServices.In()] int RowCount = -1, [System.Runtime.InteropServices.In()] sgExportFlag Flags = sgExportFlag.sgExportDefault, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string HTMLTemplate = "");
        
        /// <summary>
        /// X and Y are container coordinates, as the OLE_XPOS_CONTAINER and OLE_YPOS_CONTAINER
        /// aliases show, not pixels of the grid.
        /// </summary>
        [System.Runtime.InteropServices.DispId(326)]
        sgGridHitTest HitTest([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y);
        
        /// <summary>
        /// RowKey, ColKey and CellKind are in/out refs. C# requires them to be initialised before
        /// the call, and on return they hold what the component wrote.
        /// </summary>
        [System.Runtime.InteropServices.DispId(342)]
        sgGridHitTest HitTestEx([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref int RowKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ColKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref sgCellKind CellKind);
        
        /// <summary>
        /// TopMostObject is an in/out VARIANT. Its type after the call depends on what was hit, so
        /// check it before casting.
        /// </summary>
        [System.Runtime.InteropServices.DispId(327)]
        sgGridHitTest HitTestObject([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_CONTAINER")] float X, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_CONTAINER")] float Y, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object TopMostObject);

        /// <summary>
        /// LoadAllRecords takes no arguments. It is reached by DispId 328 for late-bound callers
        /// and by its slot for early-bound ones.
        /// </summary>
        [System.Runtime.InteropServices.DispId(328)]
        void LoadAllRecords();
        
        /// <summary>
        /// RowCount and ColCount are signed ints, so negative values compile and are passed to the
        /// component as given.
        /// </summary>
        [System.Runtime.InteropServices.DispId(329)]
        void Scroll([System.Runtime.InteropServices.In()] int RowCount, [System.Runtime.InteropServices.In()] int ColCount);

        /// <summary>
        /// MoveFirst, MoveLast, MoveNext and MovePrevious take no arguments. MoveRelative and
        /// MoveToRowKey are the navigation members that take a target.
        /// </summary>
        [System.Runtime.InteropServices.DispId(330)]
        void MoveFirst();
        
        /// <summary>
        /// MoveLast, like MoveFirst, takes no argument and returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispId(331)]
        void MoveLast();

        /// <summary>
        /// Rows is an offset from the given Bookmark, so a bookmark from RowBookmark or KeyBookmark
        /// is expected here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(332)]
        void MoveRelative([System.Runtime.InteropServices.In()] int Rows, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Bookmark);
        
        /// <summary>
        /// MoveNext takes no argument. The grid's NavigationWrapMode property is a separate setting
        /// on the same interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(333)]
        void MoveNext();
        
        /// <summary>
        /// MovePrevious mirrors MoveNext and likewise takes no argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(334)]
        void MovePrevious();
        
        /// <summary>
        /// MoveToRowKey takes a RowKey rather than a bookmark or a position.
        /// </summary>
        [System.Runtime.InteropServices.DispId(335)]
        void MoveToRowKey([System.Runtime.InteropServices.In()] int RowKey);
        
        /// <summary>
        /// Left, Top, Right and Bottom are passed as given. How they are read depends on Type.
        /// </summary>
        [System.Runtime.InteropServices.DispId(336)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        SGRange CreateRange([System.Runtime.InteropServices.In()] sgRangeType Type, [System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] int Right, [System.Runtime.InteropServices.In()] int Bottom);
        
        /// <summary>
        /// RefetchRow identifies its row by RowKey.
        /// </summary>
        [System.Runtime.InteropServices.DispId(337)]
        void RefetchRow([System.Runtime.InteropServices.In()] int RowKey);

        /// <summary>
        /// AutoSizeColumns takes a first and a last column position. AutoSizeRows takes the same
        /// shape of range for rows.
        /// </summary>
        [System.Runtime.InteropServices.DispId(339)]
        void AutoSizeColumns([System.Runtime.InteropServices.In()] int FirstColPos, [System.Runtime.InteropServices.In()] int LastColPos);
        
        /// <summary>
        /// FirstRowPos and LastRowPos are both positions, like the column pair in AutoSizeColumns.
        /// </summary>
        [System.Runtime.InteropServices.DispId(340)]
        void AutoSizeRows([System.Runtime.InteropServices.In()] int FirstRowPos, [System.Runtime.InteropServices.In()] int LastRowPos);
        
        /// <summary>
        /// OLEDrag takes no arguments. The icons shown during OLE drop are set separately through
        /// set_OLEDropIcons.
        /// </summary>
        [System.Runtime.InteropServices.DispId(341)]
        void OLEDrag();
        
        /// <summary>
        /// RowDim defaults to 1, ColDim to 0, PageDim to -1 and CurrPage to 0. Array is sent as a
        /// VARIANT, so a managed array is marshalled as a SAFEARRAY.
        /// </summary>
        [System.Runtime.InteropServices.DispId(338)]
        void LoadArray([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Array, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(1)] int RowDim, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(0)] int ColDim, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(-1)] int PageDim, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(0)] int CurrPage);

        /// <summary>
        /// Data1 and Data2 are VARIANTs, so any automation-compatible value can be passed with
        /// MessageID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(343)]
        void PostMessage([System.Runtime.InteropServices.In()] int MessageID, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Data1, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Data2);
        
        /// <summary>
        /// CancelEdit takes no arguments and acts on the component's current edit state.
        /// </summary>
        [System.Runtime.InteropServices.DispId(344)]
        void CancelEdit();

        /// <summary>
        /// GetEffectiveCellStyle takes RowKey and an int ColIndex, the same pair as get_ValueEx,
        /// not the string ColKey that get_Cell uses. It returns an SGStyle interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(347)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        SGStyle GetEffectiveCellStyle([System.Runtime.InteropServices.In()] int RowKey, [System.Runtime.InteropServices.In()] int ColIndex);
        
        /// <summary>
        /// The set_ prefix with two arguments makes this an indexed property put, keyed by Effect.
        /// </summary>
        [System.Runtime.InteropServices.DispId(348)]
        void set_OLEDropIcons([System.Runtime.InteropServices.In()] int Effect, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp p1);

        /// <summary>
        /// The icon is passed as a VARIANT rather than IPictureDisp, so the component chooses which
        /// value types it accepts.
        /// </summary>
        [System.Runtime.InteropServices.DispId(162)]
        void let_GroupExpandIcon([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Res);
        
        /// <summary>
        /// let_GroupCollapseIcon mirrors let_GroupExpandIcon. Both are by-value puts of a VARIANT,
        /// with DispIds 163 and 162.
        /// </summary>
        [System.Runtime.InteropServices.DispId(163)]
        void let_GroupCollapseIcon([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Res);

        /// <summary>
        /// Colours are declared as uint with a System.UInt32 alias, so values with the top bit set
        /// fit without a cast. A managed colour has to be converted to this integer before it is
        /// assigned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(29)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint ColorEven { [System.Runtime.InteropServices.DispId(29)] get; [System.Runtime.InteropServices.DispId(29)] set; }

        /// <summary>
        /// The get and set accessors carry DispId 30, matching the property. An accessor with a
        /// different id would send late-bound calls to another member.
        /// </summary>
        [System.Runtime.InteropServices.DispId(30)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint ColorOdd { [System.Runtime.InteropServices.DispId(30)] get; [System.Runtime.InteropServices.DispId(30)] set; }

        /// <summary>
        /// Enum-typed properties cross the boundary as their underlying integer, so the enum
        /// members' numeric values must match what the component expects.
        /// </summary>
        [System.Runtime.InteropServices.DispId(31)]
        sgResizeAnimation UserResizeAnimate { [System.Runtime.InteropServices.DispId(31)] get; [System.Runtime.InteropServices.DispId(31)] set; }

        /// <summary>
        /// Version has only a getter, so it cannot be assigned through this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(32)]
        string Version { [System.Runtime.InteropServices.DispId(32)] get; }

        /// <summary>
        /// UserResizing is an sgUserResizing enum with both get and set.
        /// </summary>
        [System.Runtime.InteropServices.DispId(33)]
        sgUserResizing UserResizing { [System.Runtime.InteropServices.DispId(33)] get; [System.Runtime.InteropServices.DispId(33)] set; }

        /// <summary>
        /// RowHeightMin and RowHeightMax are separate properties. Nothing in this interface ties
        /// one to the other, so any pair of values is passed to the component as given.
        /// </summary>
        [System.Runtime.InteropServices.DispId(34)]
        float RowHeightMin { [System.Runtime.InteropServices.DispId(34)] get; [System.Runtime.InteropServices.DispId(34)] set; }

        /// <summary>
        /// RowHeightMax is a float, like RowHeightMin.
        /// </summary>
        [System.Runtime.InteropServices.DispId(35)]
        float RowHeightMax { [System.Runtime.InteropServices.DispId(35)] get; [System.Runtime.InteropServices.DispId(35)] set; }

        /// <summary>
        /// ColWidthMin and ColWidthMax form the column counterpart of the row height limits and
        /// likewise are not checked against each other here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(36)]
        float ColWidthMin { [System.Runtime.InteropServices.DispId(36)] get; [System.Runtime.InteropServices.DispId(36)] set; }

        /// <summary>
        /// ColWidthMax is a float read-write property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(37)]
        float ColWidthMax { [System.Runtime.InteropServices.DispId(37)] get; [System.Runtime.InteropServices.DispId(37)] set; }

        /// <summary>
        /// UserDragging takes an sgUserRowColDrag value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(38)]
        sgUserRowColDrag UserDragging { [System.Runtime.InteropServices.DispId(38)] get; [System.Runtime.InteropServices.DispId(38)] set; }

        /// <summary>
        /// UserHiding takes an sgUserRowColHide value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(39)]
        sgUserRowColHide UserHiding { [System.Runtime.InteropServices.DispId(39)] get; [System.Runtime.InteropServices.DispId(39)] set; }

        /// <summary>
        /// RedrawEnabled is a read-write bool. The Redraw family of methods is separate from it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(40)]
        bool RedrawEnabled { [System.Runtime.InteropServices.DispId(40)] get; [System.Runtime.InteropServices.DispId(40)] set; }

        /// <summary>
        /// CellPadding is a float, like the row and column size properties.
        /// </summary>
        [System.Runtime.InteropServices.DispId(41)]
        float CellPadding { [System.Runtime.InteropServices.DispId(41)] get; [System.Runtime.InteropServices.DispId(41)] set; }

        /// <summary>
        /// CellBkgStyle uses DispId 44. DispIds need not be consecutive, as the gap after 41 shows.
        /// </summary>
        [System.Runtime.InteropServices.DispId(44)]
        sgCellBkgStyle CellBkgStyle { [System.Runtime.InteropServices.DispId(44)] get; [System.Runtime.InteropServices.DispId(44)] set; }

        /// <summary>
        /// CellBackColor is a uint colour like ColorEven and ColorOdd.
        /// </summary>
        [System.Runtime.InteropServices.DispId(46)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint CellBackColor { [System.Runtime.InteropServices.DispId(46)] get; [System.Runtime.InteropServices.DispId(46)] set; }

        /// <summary>
        /// CellForeColor uses DispId 47, just before Font at 48.
        /// </summary>
        [System.Runtime.InteropServices.DispId(47)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint CellForeColor { [System.Runtime.InteropServices.DispId(47)] get; [System.Runtime.InteropServices.DispId(47)] set; }

        /// <summary>
        /// The Font getter returns IFontDisp, and its DispId 48 is shared with let_Font.
        /// </summary>
        [System.Runtime.InteropServices.DispId(48)]
        [System.Runtime.InteropServices.ComAliasName("stdole.IFontDisp")]
        stdole.IFontDisp Font { [System.Runtime.InteropServices.DispId(48)] get; [System.Runtime.InteropServices.DispId(48)] set; }

        /// <summary>
        /// FocusRect is set with an sgFocusRect value. FocusRectColor and FocusRectLineWidth are
        /// separate properties.
        /// </summary>
        [System.Runtime.InteropServices.DispId(49)]
        sgFocusRect FocusRect { [System.Runtime.InteropServices.DispId(49)] get; [System.Runtime.InteropServices.DispId(49)] set; }

        /// <summary>
        /// FocusRectColor is a uint colour.
        /// </summary>
        [System.Runtime.InteropServices.DispId(50)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint FocusRectColor { [System.Runtime.InteropServices.DispId(50)] get; [System.Runtime.InteropServices.DispId(50)] set; }

        /// <summary>
        /// FocusRectLineWidth is a signed int, so negative values are passed through as given.
        /// </summary>
        [System.Runtime.InteropServices.DispId(51)]
        int FocusRectLineWidth { [System.Runtime.InteropServices.DispId(51)] get; [System.Runtime.InteropServices.DispId(51)] set; }

        /// <summary>
        /// RowCount and ColCount are read-only here. DataRowCount, at DispId 81, is the row count
        /// that can be set.
        /// </summary>
        [System.Runtime.InteropServices.DispId(52)]
        int RowCount { [System.Runtime.InteropServices.DispId(52)] get; }

        /// <summary>
        /// ColCount has only a getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(53)]
        int ColCount { [System.Runtime.InteropServices.DispId(53)] get; }

        /// <summary>
        /// NavigationWrapMode is an enum-typed read-write property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(54)]
        sgNavigationWrapMode NavigationWrapMode { [System.Runtime.InteropServices.DispId(54)] get; [System.Runtime.InteropServices.DispId(54)] set; }

        /// <summary>
        /// SkipReadOnly is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(55)]
        bool SkipReadOnly { [System.Runtime.InteropServices.DispId(55)] get; [System.Runtime.InteropServices.DispId(55)] set; }

        /// <summary>
        /// Row and Col are plain read-write ints. Nothing in their declarations marks them as keys
        /// or positions.
        /// </summary>
        [System.Runtime.InteropServices.DispId(58)]
        int Row { [System.Runtime.InteropServices.DispId(58)] get; [System.Runtime.InteropServices.DispId(58)] set; }

        /// <summary>
        /// Col pairs with Row, at DispIds 59 and 58.
        /// </summary>
        [System.Runtime.InteropServices.DispId(59)]
        int Col { [System.Runtime.InteropServices.DispId(59)] get; [System.Runtime.InteropServices.DispId(59)] set; }

        /// <summary>
        /// DefaultColWidth and DefaultRowHeight are floats.
        /// </summary>
        [System.Runtime.InteropServices.DispId(60)]
        float DefaultColWidth { [System.Runtime.InteropServices.DispId(60)] get; [System.Runtime.InteropServices.DispId(60)] set; }

        /// <summary>
        /// DefaultRowHeight is a read-write float.
        /// </summary>
        [System.Runtime.InteropServices.DispId(61)]
        float DefaultRowHeight { [System.Runtime.InteropServices.DispId(61)] get; [System.Runtime.InteropServices.DispId(61)] set; }

        /// <summary>
        /// ClientWidth and ClientHeight are read-only floats.
        /// </summary>
        [System.Runtime.InteropServices.DispId(62)]
        float ClientWidth { [System.Runtime.InteropServices.DispId(62)] get; }

        /// <summary>
        /// ClientHeight has only a getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(63)]
        float ClientHeight { [System.Runtime.InteropServices.DispId(63)] get; }

        /// <summary>
        /// MouseCol and MouseRow are read-only ints.
        /// </summary>
        [System.Runtime.InteropServices.DispId(66)]
        int MouseCol { [System.Runtime.InteropServices.DispId(66)] get; }

        /// <summary>
        /// MouseRow has only a getter, like MouseCol.
        /// </summary>
        [System.Runtime.InteropServices.DispId(67)]
        int MouseRow { [System.Runtime.InteropServices.DispId(67)] get; }

        /// <summary>
        /// CellsBorderColor is a uint colour. CellsBorderVisible, at DispId 110, is declared
        /// further down.
        /// </summary>
        [System.Runtime.InteropServices.DispId(68)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint CellsBorderColor { [System.Runtime.InteropServices.DispId(68)] get; [System.Runtime.InteropServices.DispId(68)] set; }

        /// <summary>
        /// DataMode is an sgDataMode enum with get and set.
        /// </summary>
        [System.Runtime.InteropServices.DispId(69)]
        sgDataMode DataMode { [System.Runtime.InteropServices.DispId(69)] get; [System.Runtime.InteropServices.DispId(69)] set; }

        /// <summary>
        /// RowNumbering is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(70)]
        bool RowNumbering { [System.Runtime.InteropServices.DispId(70)] get; [System.Runtime.InteropServices.DispId(70)] set; }

        /// <summary>
        /// Value is a VARIANT property. Unlike get_ValueEx, it takes no row or column argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(71)]
        object Value { [System.Runtime.InteropServices.DispId(71)] get; [System.Runtime.InteropServices.DispId(71)] set; }

        /// <summary>
        /// EqualRowHeight and EqualColWidth are independent bools.
        /// </summary>
        [System.Runtime.InteropServices.DispId(72)]
        bool EqualRowHeight { [System.Runtime.InteropServices.DispId(72)] get; [System.Runtime.InteropServices.DispId(72)] set; }

        /// <summary>
        /// EqualColWidth is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(73)]
        bool EqualColWidth { [System.Runtime.InteropServices.DispId(73)] get; [System.Runtime.InteropServices.DispId(73)] set; }

        /// <summary>
        /// Columns is get-only, so the SGColumns object cannot be replaced through this interface.
        /// Only its own members can change it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(74)]
        SGColumns Columns { [System.Runtime.InteropServices.DispId(74)] get; }

        /// <summary>
        /// Styles is get-only, like Columns.
        /// </summary>
        [System.Runtime.InteropServices.DispId(75)]
        SGStyles Styles { [System.Runtime.InteropServices.DispId(75)] get; }

        /// <summary>
        /// CellsBorderVisible uses DispId 110, out of sequence with its neighbours. DispIds and
        /// declaration order are independent, and neither may change without breaking callers.
        /// </summary>
        [System.Runtime.InteropServices.DispId(110)]
        bool CellsBorderVisible { [System.Runtime.InteropServices.DispId(110)] get; [System.Runtime.InteropServices.DispId(110)] set; }

        /// <summary>
        /// DataSource is an object property with get and set, so any automation-compatible value
        /// can be assigned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(76)]
        object DataSource { [System.Runtime.InteropServices.DispId(76)] get; [System.Runtime.InteropServices.DispId(76)] set; }

        /// <summary>
        /// get_IsColVisible sits far from get_IsRowVisible. Its position sets its vtable slot, so
        /// it cannot be moved next to its twin without breaking early-bound calls.
        /// </summary>
        [System.Runtime.InteropServices.DispId(64)]
        bool get_IsColVisible([System.Runtime.InteropServices.In()] int Col);

        /// <summary>
        /// Rows returns the SGRows object and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(77)]
        SGRows Rows { [System.Runtime.InteropServices.DispId(77)] get; }

        /// <summary>
        /// Selection returns SGSelection and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(78)]
        SGSelection Selection { [System.Runtime.InteropServices.DispId(78)] get; }

        /// <summary>
        /// Groups returns SGGroups and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(79)]
        SGGroups Groups { [System.Runtime.InteropServices.DispId(79)] get; }

        /// <summary>
        /// CellStyleConditions returns SGStyleConditions and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(80)]
        SGStyleConditions CellStyleConditions { [System.Runtime.InteropServices.DispId(80)] get; }

        /// <summary>
        /// DataRowCount can be set, unlike RowCount.
        /// </summary>
        [System.Runtime.InteropServices.DispId(81)]
        int DataRowCount { [System.Runtime.InteropServices.DispId(81)] get; [System.Runtime.InteropServices.DispId(81)] set; }

        /// <summary>
        /// AutoResizeHeadings is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(82)]
        bool AutoResizeHeadings { [System.Runtime.InteropServices.DispId(82)] get; [System.Runtime.InteropServices.DispId(82)] set; }

        /// <summary>
        /// GroupByBoxVisible and GroupByBoxText are separate properties.
        /// </summary>
        [System.Runtime.InteropServices.DispId(83)]
        bool GroupByBoxVisible { [System.Runtime.InteropServices.DispId(83)] get; [System.Runtime.InteropServices.DispId(83)] set; }

        /// <summary>
        /// GroupByBoxText crosses as a string in both directions.
        /// </summary>
        [System.Runtime.InteropServices.DispId(84)]
        string GroupByBoxText { [System.Runtime.InteropServices.DispId(84)] get; [System.Runtime.InteropServices.DispId(84)] set; }

        /// <summary>
        /// TopRow and LeftCol are read-write ints.
        /// </summary>
        [System.Runtime.InteropServices.DispId(85)]
        int TopRow { [System.Runtime.InteropServices.DispId(85)] get; [System.Runtime.InteropServices.DispId(85)] set; }

        /// <summary>
        /// LeftCol pairs with TopRow, at DispIds 86 and 85.
        /// </summary>
        [System.Runtime.InteropServices.DispId(86)]
        int LeftCol { [System.Runtime.InteropServices.DispId(86)] get; [System.Runtime.InteropServices.DispId(86)] set; }

        /// <summary>
        /// ColumnClickSort is a read-write bool. Sort is the method form.
        /// </summary>
        [System.Runtime.InteropServices.DispId(87)]
        bool ColumnClickSort { [System.Runtime.InteropServices.DispId(87)] get; [System.Runtime.InteropServices.DispId(87)] set; }

        /// <summary>
        /// AllowEdit, AllowDelete and AllowAddNew are independent bools.
        /// </summary>
        [System.Runtime.InteropServices.DispId(88)]
        bool AllowEdit { [System.Runtime.InteropServices.DispId(88)] get; [System.Runtime.InteropServices.DispId(88)] set; }

        /// <summary>
        /// AllowDelete is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(89)]
        bool AllowDelete { [System.Runtime.InteropServices.DispId(89)] get; [System.Runtime.InteropServices.DispId(89)] set; }

        /// <summary>
        /// AllowAddNew is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(90)]
        bool AllowAddNew { [System.Runtime.InteropServices.DispId(90)] get; [System.Runtime.InteropServices.DispId(90)] set; }

        /// <summary>
        /// SelectionMode and MultiSelect are separate enums.
        /// </summary>
        [System.Runtime.InteropServices.DispId(91)]
        sgSelectionMode SelectionMode { [System.Runtime.InteropServices.DispId(91)] get; [System.Runtime.InteropServices.DispId(91)] set; }

        /// <summary>
        /// MultiSelect is an sgMultiSelect value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(92)]
        sgMultiSelect MultiSelect { [System.Runtime.InteropServices.DispId(92)] get; [System.Runtime.InteropServices.DispId(92)] set; }

        /// <summary>
        /// FitLastColumn is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(93)]
        bool FitLastColumn { [System.Runtime.InteropServices.DispId(93)] get; [System.Runtime.InteropServices.DispId(93)] set; }

        /// <summary>
        /// EvenOddStyle is an enum. ColorEven and ColorOdd hold the colours.
        /// </summary>
        [System.Runtime.InteropServices.DispId(94)]
        sgEvenOddStyle EvenOddStyle { [System.Runtime.InteropServices.DispId(94)] get; [System.Runtime.InteropServices.DispId(94)] set; }

        /// <summary>
        /// PrintSettings returns SGPrintSettings and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(95)]
        SGPrintSettings PrintSettings { [System.Runtime.InteropServices.DispId(95)] get; }

        /// <summary>
        /// HeadingWordWrap is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(96)]
        bool HeadingWordWrap { [System.Runtime.InteropServices.DispId(96)] get; [System.Runtime.InteropServices.DispId(96)] set; }

        /// <summary>
        /// HeadingColCount and HeadingRowCount are read-write ints.
        /// </summary>
        [System.Runtime.InteropServices.DispId(97)]
        int HeadingColCount { [System.Runtime.InteropServices.DispId(97)] get; [System.Runtime.InteropServices.DispId(97)] set; }

        /// <summary>
        /// HeadingRowCount pairs with HeadingColCount.
        /// </summary>
        [System.Runtime.InteropServices.DispId(98)]
        int HeadingRowCount { [System.Runtime.InteropServices.DispId(98)] get; [System.Runtime.InteropServices.DispId(98)] set; }

        /// <summary>
        /// CellTips and CellTipsDelay are separate properties.
        /// </summary>
        [System.Runtime.InteropServices.DispId(99)]
        sgCellTip CellTips { [System.Runtime.InteropServices.DispId(99)] get; [System.Runtime.InteropServices.DispId(99)] set; }

        /// <summary>
        /// CellTipsDelay is a read-write int.
        /// </summary>
        [System.Runtime.InteropServices.DispId(100)]
        int CellTipsDelay { [System.Runtime.InteropServices.DispId(100)] get; [System.Runtime.InteropServices.DispId(100)] set; }

        /// <summary>
        /// BkgPictureAlignment is an sgPicAlignment value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(101)]
        sgPicAlignment BkgPictureAlignment { [System.Runtime.InteropServices.DispId(101)] get; [System.Runtime.InteropServices.DispId(101)] set; }

        /// <summary>
        /// ScrollBars, ScrollBarTips and ScrollBarTrack are three separate settings.
        /// </summary>
        [System.Runtime.InteropServices.DispId(102)]
        sgScrollBar ScrollBars { [System.Runtime.InteropServices.DispId(102)] get; [System.Runtime.InteropServices.DispId(102)] set; }

        /// <summary>
        /// ScrollBarTips is an sgScrollTip value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(103)]
        sgScrollTip ScrollBarTips { [System.Runtime.InteropServices.DispId(103)] get; [System.Runtime.InteropServices.DispId(103)] set; }

        /// <summary>
        /// ScrollBarTrack is a read-write bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(104)]
        bool ScrollBarTrack { [System.Runtime.InteropServices.DispId(104)] get; [System.Runtime.InteropServices.DispId(104)] set; }

        /// <summary>
        /// CurrentCell returns an SGCell and has no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(105)]
        SGCell CurrentCell { [System.Runtime.InteropServices.DispId(105)] get; }

        /// <summary>
        /// GridLines is set through sgGridLineStyle. GridLinesColor holds the colour.
        /// </summary>
        [System.Runtime.InteropServices.DispId(106)]
        sgGridLineStyle GridLines { [System.Runtime.InteropServices.DispId(106)] get; [System.Runtime.InteropServices.DispId(106)] set; }

        /// <summary>
        /// GridLinesColor is a uint colour like the others.
        /// </summary>
        [System.Runtime.InteropServices.DispId(107)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint GridLinesColor { [System.Runtime.InteropServices.DispId(107)] get; [System.Runtime.InteropServices.DispId(107)] set; }

        /// <summary>
        /// AutoResize is an sgAutoResize enum.
        /// </summary>
        [System.Runtime.InteropServices.DispId(108)]
        sgAutoResize AutoResize { [System.Runtime.InteropServices.DispId(108)] get; [System.Runtime.InteropServices.DispId(108)] set; }

        /// <summary>
        /// FrozenColCount and FrozenRowCount are read-write ints. Their DispIds, 109 and 111,
        /// bracket CellsBorderVisible's 110.
        /// </summary>
        [System.Runtime.InteropServices.DispId(109)]
        int FrozenColCount { [System.Runtime.InteropServices.DispId(109)] get; [System.Runtime.InteropServices.DispId(109)] set; }

        /// <summary>
        /// FrozenRowCount is a read-write int.
        /// </summary>
        [System.Runtime.InteropServices.DispId(111)]
        int FrozenRowCount { [System.Runtime.InteropServices.DispId(111)] get; [System.Runtime.InteropServices.DispId(111)] set; }

        /// <summary>
        /// VisibleRows is read-only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(112)]
        int VisibleRows { [System.Runtime.InteropServices.DispId(112)] get; }

        /// <summary>
        /// ExportRange returns an SGRange and has no setter. CreateRange builds other ranges.
        /// </summary>
        [System.Runtime.InteropServices.DispId(113)]
        SGRange ExportRange { [System.Runtime.InteropServices.DispId(113)] get; }

        /// <summary>
        /// Array returns an SGArray and has no setter. LoadArray is the member that takes data in.
        /// </summary>
        [System.Runtime.InteropServices.DispId(114)]
        SGArray Array { [System.Runtime.InteropServices.DispId(114)] get; }
    }
    
    /// <summary>
    /// IsgGridCustomDraw Interface
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    [System.Runtime.InteropServices.Guid("C82546BC-4D53-435C-9532-F521C1E9F828")]
    public interface IsgGridCustomDraw {
        
        /// <summary>
        /// Both structs are passed by ref in and out. The implementer may change DrawInfo, and
        /// should set Response to tell the grid what to do next.
        /// </summary>
        void DrawGridBkg([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref sgGridCustomDraw DrawInfo, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref sgCustomDrawResponse Response);
        
        /// <summary>
        /// DrawCell has the same signature as DrawGridBkg. Because this interface is
        /// IUnknown-based, DrawCell has no DispId and is reached only by its slot, second after
        /// DrawGridBkg, so the two must not be reordered.
        /// </summary>
        void DrawCell([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref sgGridCustomDraw DrawInfo, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref sgCustomDrawResponse Response);
    }
}
