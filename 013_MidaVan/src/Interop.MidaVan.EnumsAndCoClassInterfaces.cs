// Interop types of the grid control (MidaVan type library) that the interop files lacked.
namespace MidaVan
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Text alignment of a cell's style.
    /// </summary>
    public enum sgAlignment
    {
        /// <summary>
        /// sgDefault is 0, so a zero-initialised field already holds the default alignment. The
        /// numbering skips 3 and 9, and casting either number still compiles but yields an unnamed
        /// value.
        /// </summary>
        sgDefault = 0,
        sgLeftTop = 1,
        sgLeft = 2,
        sgCenterTop = 4,
        sgCenterCenter = 5,
        sgCenterBottom = 6,
        sgRightTop = 7,
        sgRight = 8,
        sgLeftPadded = 10,
        sgRightPadded = 11,
        sgAlignNumber = 12
    }


    /// <summary>
    /// Numbering starts at 1, so a default-initialised field of this type holds 0, a value neither
    /// member names.
    /// </summary>
    public enum sgAutoResize
    {
        sgAutoResizeCols = 1,
        sgAutoResizeAll = 2
    }


    /// <summary>
    /// Group calculations; the program keeps the type as its list index plus 1, Sum being 4.
    /// </summary>
    public enum sgCalculationType
    {
        /// <summary>
        /// No member is 0, so default(sgCalculationType) names no calculation.
        /// </summary>
        sgCNT = 1,
        sgAVG = 2,
        sgMAX = 3,
        sgSUM = 4,
        sgMIN = 5
    }


    /// <summary>
    /// With no named members, a value of this type can only be written as a cast integer, such as
    /// (sgCellBkgStyle)1, when set on the grid's CellBkgStyle property.
    /// </summary>
    public enum sgCellBkgStyle
    {
    }


    public enum sgCellKind
    {
        /// <summary>
        /// sgCellStandard is also the default CellKind argument of SGGridClass.get_Cell, so leaving
        /// that argument out addresses the standard cell.
        /// </summary>
        sgCellStandard = 0
    }


    public enum sgCellMerge
    {
        sgCMMerge = 1
    }


    /// <summary>
    /// Used by the grid's CellTips property. No member is 0.
    /// </summary>
    public enum sgCellTip
    {
        sgCellTipFull = 1,
        sgCellTipScrollable = 2,
        sgTipCollapsed = 3
    }


    public enum sgConditionValueSource
    {
    }


    public enum sgCustomDrawResponse
    {
    }


    /// <summary>
    /// Passed as DataFormat to ExportData, ExportDataString, ImportData and ImportDataString. None
    /// of them gives that argument a default, so each call must name a format.
    /// </summary>
    public enum sgDataFormat
    {
        sgCommaDelimited = 0,
        sgExportExcelXXSpreadsheet = 1
    }


    /// <summary>
    /// Set through the grid's DataMode property. sgdmData is 0, so a default-initialised value
    /// selects it.
    /// </summary>
    public enum sgDataMode
    {
        sgdmData = 0,
        sgUnbound = 1,
        sgStaticData = 2
    }


    /// <summary>
    /// Cell data types; the values follow the VARIANT type codes.
    /// </summary>
    public enum sgDataType
    {
        /// <summary>
        /// The numbering skips 13, 15 and 16. sgBinary is 8209, which is 0x2011: the VARIANT array
        /// flag 0x2000 combined with code 17, the same code sgByte uses.
        /// </summary>
        sgEmpty = 0,
        sgNull = 1,
        sgShort = 2,
        sgInteger = 3,
        sgSingle = 4,
        sgDouble = 5,
        sgCurrency = 6,
        sgDate = 7,
        sgString = 8,
        sgObject = 9,
        sgError = 10,
        sgBoolean = 11,
        sgVariant = 12,
        sgDecimal = 14,
        sgByte = 17,
        sgPERCENT = 18,
        sgBinary = 8209
    }


    public enum sgEvenOddStyle
    {
        sgEvenOddNone = 0,
        sgEvenOddSolid = 1
    }


    /// <summary>
    /// Passed to SGGridClass.RefreshGroups, whose default is sgExpandGroups at 0.
    /// </summary>
    public enum sgExpand
    {
        sgExpandGroups = 0,
        sgExpandOpen = 1,
        sgExpandSame = 2
    }


    /// <summary>
    /// Export flags combine as bits.
    /// </summary>
    [Flags]
    public enum sgExportFlag
    {
        /// <summary>
        /// Each value other than the default is a distinct power of two, so they combine with |.
        /// For example, sgExportDates | sgExportPictures is 3, and adding sgEXCLUDEFORMULAS gives
        /// 19. sgExportDefault is 0, so OR-ing it changes nothing, and HasFlag(sgExportDefault) is
        /// true for every value.
        /// </summary>
        sgExportDefault = 0,
        sgExportDates = 1,
        sgExportPictures = 2,
        sgExportRadios = 4,
        sgENSURECOLWIDTHS = 8,
        sgEXCLUDEFORMULAS = 16
    }


    public enum sgFilterAction
    {
    }


    public enum sgFocusRect
    {
    }


    /// <summary>
    /// What a point of the grid falls on.
    /// </summary>
    public enum sgGridHitTest
    {
        /// <summary>
        /// Returned by HitTest, HitTestEx and HitTestObject. 0 means the point hit nothing.
        /// </summary>
        sgHitNothing = 0,
        sgHitCell = 1,
        sgHitColHeading = 2,
        sgHitRowHeading = 3
    }


    /// <summary>
    /// Grid line styles; the program uses the value as an index into its list of styles.
    /// </summary>
    public enum sgGridLineStyle
    {
        sgGridSolid = 1
    }


    public enum sgGridRedrawCode
    {
        sgRedrawAll = 0
    }


    public enum sgGroupOperation
    {
        sgAdd = 0,
        sgRemove = 1
    }


    /// <summary>
    /// GetLayoutString, LoadLayoutString, LoadLayoutFromFile and LoadLayoutFromURL all take this
    /// type as their format argument.
    /// </summary>
    public enum sgLayoutFormat
    {
        sgLayoutBasic = 0,
        sgXML = 1
    }


    /// <summary>
    /// Only codes 14 and 16 are named, so any other pointer must be passed as a cast integer.
    /// </summary>
    public enum sgMousePointer
    {
        sgMousePointerQuestion = 14,
        sgMousePointerHandPoint = 16
    }


    public enum sgMultiSelect
    {
        sgMultiSelectNone = 0,
        sgSimpleSelect = 1,
        sgMultiExtended = 2
    }


    public enum sgNavigationWrapMode
    {
    }


    /// <summary>
    /// Condition operators; the program keeps them as its list index plus 2, Between being 7.
    /// </summary>
    public enum sgOperator
    {
        cdBetween = 7
    }


    public enum sgPicAlignment
    {
        sgAlignTile = 1
    }


    /// <summary>
    /// This is the first argument of SGGridClass.CreateRange. The row and column bounds that follow
    /// are read according to it.
    /// </summary>
    public enum sgRangeType
    {
        sgCellRange = 0,
        sgRangeTypeRowRange = 1,
        sgColumnRange = 2
    }


    public enum sgResizeAnimation
    {
    }


    public enum sgRowType
    {
        sgRowData = 0,
        sgGroupRow = 1,
        sgHeadingRow = 2
    }


    /// <summary>
    /// Scroll bars shown; the program sets both as 3.
    /// </summary>
    public enum sgScrollBar
    {
        sgScrollBarsBoth = 3
    }


    public enum sgScrollTip
    {
        sgScrollTipRowOrCol = 1,
        sgScrollTipStarColumn = 3
    }


    public enum sgSearchFlag
    {
        sgSearchDefault = 0
    }


    public enum sgSelectionMode
    {
        sgSelectionCell = 0,
        sgRowsHighlight = 1,
        sgColsHighlight = 2
    }


    /// <summary>
    /// SGGroupsClass.Add defaults SortOrder to sgSortAscending (1), not to sgSortNone (0).
    /// </summary>
    public enum sgSortOrder
    {
        sgSortNone = 0,
        sgSortAscending = 1,
        sgSortDsc = 2
    }


    public enum sgSortType
    {
        /// <summary>
        /// This is the default SortType of SGGroupsClass.Add.
        /// </summary>
        sgSortTypeDefault = 0
    }


    public enum sgUserResizing
    {
        sgResizeCols = 1
    }


    /// <summary>
    /// Column dragging; the program sets none as 0 and both as 2.
    /// </summary>
    public enum sgUserRowColDrag
    {
        sgDragNone = 0,
        sgDragDrop = 1,
        sgBoth = 2
    }


    public enum sgUserRowColHide
    {
        sgUserHideNone = 0
    }


    /// <summary>
    /// What the grid hands an IsgGridCustomDraw implementer for one cell or the background.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct sgGridCustomDraw
    {
    }


    /// <summary>
    /// Coclass interfaces: each names its coclass by its default interface, with that interface's id.
    /// </summary>
    [ComImport()]
    [Guid("A7542960-A71E-11D2-8ED4-008048E27A77")]
    [CoClass(typeof(SGArrayClass))]
    public interface SGArray : IsgArray
    {
    }


    /// <summary>
    /// Because of the CoClass attribute, C# can write new SGCalculations(), which creates an
    /// SGCalculationsClass object and returns it as this interface. Each interface here that
    /// carries a CoClass attribute works the same way.
    /// </summary>
    [ComImport()]
    [Guid("5483FE48-2A22-11D3-B729-008048E27A77")]
    [CoClass(typeof(SGCalculationsClass))]
    public interface SGCalculations : IsgCalculations
    {
    }


    [ComImport()]
    [Guid("28D20E74-4F3A-11D3-B75C-008048E27A77")]
    [CoClass(typeof(SGCellClass))]
    public interface SGCell : IsgCell
    {
    }


    [ComImport()]
    [Guid("28D20E75-4F3A-11D3-B75C-008048E27A77")]
    [CoClass(typeof(SGCellsClass))]
    public interface SGCells : IsgCells
    {
    }


    [ComImport()]
    [Guid("F0A68CB0-9109-11D2-8EBB-008048E27A77")]
    [CoClass(typeof(SGColumnClass))]
    public interface SGColumn : IsgColumn
    {
    }


    [ComImport()]
    [Guid("F0A68CB1-9109-11D2-8EBB-008048E27A77")]
    [CoClass(typeof(SGColumnsClass))]
    public interface SGColumns : IsgColumns
    {
    }


    [ComImport()]
    [Guid("86F749D2-360F-11D3-B736-008048E27A77")]
    [CoClass(typeof(SGConditionClass))]
    public interface SGCondition : IsgCondition
    {
    }


    [ComImport()]
    [Guid("5A77B360-9785-11D3-90C2-008048E27A77")]
    [CoClass(typeof(SGDataObjectClass))]
    public interface SGDataObject : IsgDataObject
    {
    }


    [ComImport()]
    [Guid("EBBD2650-3EBF-43FB-B0B7-D9650BB35695")]
    [CoClass(typeof(SGFileListClass))]
    public interface SGFileList : IsgFileList
    {
    }


    [ComImport()]
    [Guid("CB0EF935-3104-4A0E-A5CB-42611D29A7C1")]
    [CoClass(typeof(SGFiltersClass))]
    public interface SGFilters : IsgFilters
    {
    }


    [ComImport()]
    [Guid("35B30F02-3496-11D3-B734-008048E27A77")]
    [CoClass(typeof(SGGroupHeadingClass))]
    public interface SGGroupHeading : IsgGroupHeading
    {
    }


    [ComImport()]
    [Guid("35B30F03-3496-11D3-B734-008048E27A77")]
    [CoClass(typeof(SGGroupHeadingsClass))]
    public interface SGGroupHeadings : IsgGroupHeadings
    {
    }


    [ComImport()]
    [Guid("5483FE43-2A22-11D3-B729-008048E27A77")]
    [CoClass(typeof(SGGroupsClass))]
    public interface SGGroups : IsgGroups
    {
    }


    /// <summary>
    /// This interface has no CoClass attribute, so new SGPrintSettings() does not compile. An
    /// instance is obtained from SGGridClass.PrintSettings instead.
    /// </summary>
    [ComImport()]
    [Guid("8992C37B-F644-4810-97C5-49EAB7DCCD4B")]
    public interface SGPrintSettings : IsgPrintSettings
    {
    }


    /// <summary>
    /// There is no CoClass attribute here either. Ranges come from SGGridClass.CreateRange or
    /// ExportRange.
    /// </summary>
    [ComImport()]
    [Guid("D96465D0-DB03-11D2-8F2C-008048E27A77")]
    public interface SGRange : IsgRange
    {
    }


    [ComImport()]
    [Guid("D96465D2-DB03-11D2-8F2C-008048E27A77")]
    public interface SGRanges : IsgRanges
    {
    }


    /// <summary>
    /// Row objects are reached through the collection that SGGridClass.Rows returns.
    /// </summary>
    [ComImport()]
    [Guid("ACAE77F0-E214-11D2-8F41-008048E27A77")]
    public interface SGRow : IsgRow
    {
    }


    /// <summary>
    /// SGRows is what SGGridClass.Rows returns.
    /// </summary>
    [ComImport()]
    [Guid("ACAE77F1-E214-11D2-8F41-008048E27A77")]
    public interface SGRows : IsgRows
    {
    }


    /// <summary>
    /// SGSelection is what SGGridClass.Selection returns.
    /// </summary>
    [ComImport()]
    [Guid("D96465D4-DB03-11D2-8F2C-008048E27A77")]
    public interface SGSelection : IsgSelection
    {
    }


    /// <summary>
    /// SGStyle is also the return type of SGGridClass.GetEffectiveCellStyle.
    /// </summary>
    [ComImport()]
    [Guid("EA2CE601-9388-11D2-8EC1-008048E27A77")]
    public interface SGStyle : IsgStyle
    {
    }


    /// <summary>
    /// SGStyleConditions is what SGGridClass.CellStyleConditions returns.
    /// </summary>
    [ComImport()]
    [Guid("28D20E73-4F3A-11D3-B75C-008048E27A77")]
    public interface SGStyleConditions : IsgStyleConditions
    {
    }


    [ComImport()]
    [Guid("EA2CE602-9388-11D2-8EC1-008048E27A77")]
    public interface SGStyles : IsgStyles
    {
    }


    [ComImport()]
    [Guid("240E3C91-C2A4-11D2-8EFF-008048E27A77")]
    public interface SGValueItems : IsgValueItems
    {
    }


    /// <summary>
    /// Unlike the interfaces above, this one has no ComImport or Guid attribute, so it is declared
    /// as an ordinary managed interface. Its two read-only properties give an sgCalculationType and
    /// a column key string.
    /// </summary>
    public interface IsgCalculation
    {
        [DispId(1)]
        sgCalculationType Type { [DispId(1)] get; }

        [DispId(2)]
        string ValueColKey { [DispId(2)] get; }
    }


    public interface SGCalculation : IsgCalculation
    {
    }


    public interface IsgFilter
    {
    }


    public interface SGFilter : IsgFilter
    {
    }


    /// <summary>
    /// SGGroupsClass.Add and its indexer return SGGroup, which derives from this interface.
    /// GroupingColumn and Calculations are read-only, while the three footer properties can also be
    /// set.
    /// </summary>
    public interface IsgGroup
    {
        [DispId(1)]
        string GroupingColumn { [DispId(1)] get; }

        [DispId(2)]
        SGCalculations Calculations { [DispId(2)] get; }

        [DispId(3)]
        string FooterFormula { [DispId(3)] get; [DispId(3)] set; }

        [DispId(4)]
        int FooterTextSource { [DispId(4)] get; [DispId(4)] set; }

        [DispId(5)]
        bool FooterVisible { [DispId(5)] get; [DispId(5)] set; }
    }


    public interface SGGroup : IsgGroup
    {
    }


    public interface IsgRowBuffer
    {
    }


    public interface SGRowBuffer : IsgRowBuffer
    {
    }


    /// <summary>
    /// Condition returns SGCondition, whose interface has a CoClass attribute, so a condition can
    /// also be created on its own with new SGCondition().
    /// </summary>
    public interface IsgStyleCondition
    {
        [DispId(1)]
        string StyleName { [DispId(1)] get; [DispId(1)] set; }

        [DispId(2)]
        SGCondition Condition { [DispId(2)] get; }

        [DispId(3)]
        string ConditionColKey { [DispId(3)] get; }
    }


    public interface SGStyleCondition : IsgStyleCondition
    {
    }


    public interface IsgValueItem
    {
    }


    public interface SGValueItem : IsgValueItem
    {
    }


    /// <summary>
    /// The grid's events as .NET events. The program takes them through AxSGGrid, which declares its own.
    /// </summary>
    [ComVisible(false)]
    public interface DIsgGridEvents_Event
    {
    }


    /// <summary>
    /// Because of the CoClass attribute, new SGGrid() creates SGGridClass. Deriving from both
    /// IsgGrid and DIsgGridEvents_Event puts the grid's methods and its events on one interface.
    /// </summary>
    [ComImport()]
    [Guid("F273D624-6DB9-4FBC-A207-BEF993D8295B")]
    [CoClass(typeof(SGGridClass))]
    public interface SGGrid : IsgGrid, DIsgGridEvents_Event
    {
    }
}
