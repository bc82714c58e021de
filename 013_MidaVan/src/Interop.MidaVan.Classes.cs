/*
 * Declares managed bindings for a native COM grid component: two dispatch interfaces for style and
 * value-item collections, and wrapper classes for arrays, calculations, cells, columns,
 * conditions, data objects, file lists and filters. No member has a managed body, and the runtime
 * forwards every call to the COM object. Nothing uses PreserveSig, so a failing HRESULT surfaces
 * as a managed exception instead of a return code. Collections expose DISPID_NEWENUM (-4) through
 * a custom marshaler, so foreach works over them. Several objects read and write their settings as
 * XML text through paired GetDefinition and SetDefinition calls.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace MidaVan
{
    /// <summary>
    /// The Guid is the interface ID the runtime asks the COM object for, so it must match the
    /// component exactly. Because the interface is COM-imported, its members map to native slots in
    /// declaration order. Reordering, inserting or removing a member here shifts every later call
    /// onto the wrong native method.
    /// </summary>
    [ComImport()]
    [Guid("EA2CE602-9388-11D2-8EC1-008048E27A77")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IsgStyles : System.Collections.IEnumerable
    {
        /// <summary>
        /// The component returns an IEnumVARIANT, and EnumeratorToEnumVariantMarshaler wraps it as
        /// an IEnumerator. The new modifier hides the inherited IEnumerable method, so foreach on
        /// this type binds to the COM-backed one.
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// StyleName goes across as a BSTR. The returned style arrives as a COM interface pointer
        /// wrapped by the runtime.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGStyle Add([In(), MarshalAs(UnmanagedType.BStr)] string StyleName);

        [DispId(4)]
        void Remove([In(), MarshalAs(UnmanagedType.BStr)]string StyleName);

        [DispId(5)]
        void RemoveAll();

        [DispId(6)]
        bool Contains([In(), MarshalAs(UnmanagedType.BStr)]string StyleName);

        [DispId(7)]
        void CopyFrom([In(), MarshalAs(UnmanagedType.Interface)] SGStyles newStyles);

        [DispId(8)]
        void RemoveCustom();

        /// <summary>
        /// SetDefinition and GetDefinition both move XML text as a BSTR. Its schema belongs to the
        /// component, not to this declaration.
        /// </summary>
        [DispId(20)]
        void SetDefinition([In(), MarshalAs(UnmanagedType.BStr)]string XMLDefinition);

        [DispId(21)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDefinition();

        /// <summary>
        /// DISPID_VALUE makes this the default member for late-bound callers. Index is an object,
        /// so it is marshaled as a VARIANT, and the component decides how to read it.
        /// </summary>
        [DispId(0)]
        SGStyle this[[In()] object Index] { [DispId(0)] get; }
    }

    /// <summary>
    /// The same slot-order rule applies here. Members must stay in the order the component's
    /// interface lists them under this interface ID.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("240E3C91-C2A4-11D2-8EFF-008048E27A77")]
    public interface IsgValueItems : System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// SpecialName marks this as the getter of a parameterized COM property, which C# cannot
        /// express as a property, so callers invoke it as a method. DataValue is passed as a
        /// VARIANT.
        /// </summary>
        [DispId(5)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGValueItem get_ValueItem([In(), MarshalAs(UnmanagedType.Struct)] object DataValue);

        [DispId(6)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGValueItem get_DisplayItem([In(), MarshalAs(UnmanagedType.Struct)] object DisplayValue);

        /// <summary>
        /// DisplayPicture is optional with a default of -1, so a C# caller that omits it sends -1
        /// boxed in a VARIANT. DataValue and DisplayValue must always be supplied.
        /// </summary>
        [DispId(10)]
        void Add([In(), MarshalAs(UnmanagedType.Struct)] object DataValue, [In(), MarshalAs(UnmanagedType.Struct)] object DisplayValue, [In(), Optional(), DefaultParameterValue(-1), MarshalAs(UnmanagedType.Struct)] object DisplayPicture);

        /// <summary>
        /// Remove takes a plain int, unlike the VARIANT-based lookups above, so it cannot be given
        /// a data or display value.
        /// </summary>
        [DispId(11)]
        void Remove([In()] int Index);

        [DispId(12)]
        void RemoveAll();
    }

    /// <summary>
    /// Calling new SGArrayClass() asks COM to create the object registered under this class ID.
    /// ClassInterfaceType.None means no extra class interface is generated, so callers reach the
    /// object only through the interfaces it lists. Each extern member is resolved through those
    /// interfaces, so its signature and DispId must match the interface declaration.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("A7542961-A71E-11D2-8ED4-008048E27A77")]
    public class SGArrayClass : IsgArray, SGArray
    {
        /// <summary>
        /// Val is a VARIANT passed by reference in both directions, so whatever the component
        /// writes into it is copied back to the caller's variable. Set uses the same shape.
        /// </summary>
        [DispId(10)]
        public virtual extern void Get([In()] int Row, [In()] int Col, [In(), Out(), MarshalAs(UnmanagedType.Struct)] ref object Val);

        [DispId(11)]
        public virtual extern void Set([In()] int Row, [In()] int Col, [In(), Out(), MarshalAs(UnmanagedType.Struct)] ref object Val);

        /// <summary>
        /// IndexerName renames the compiled indexer to Value, so get_Value and set_Value are what
        /// other languages and reflection see. Example: arr[2, 3] = x calls the setter with Row 2,
        /// Col 3 and x marshaled as a VARIANT.
        /// </summary>
        [DispId(0)]
        [System.Runtime.CompilerServices.IndexerName("Value")]
        public virtual extern object this[[In()] int Row, [In()] int Col] { [DispId(0)] get; [DispId(0)] set; }
    }

    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("5483FE49-2A22-11D3-B729-008048E27A77")]
    public class SGCalculationsClass : IsgCalculations, SGCalculations, System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// CondColumnKey, Op, Val1 and Val2 are optional objects with no default. When omitted they
        /// are sent as Type.Missing, which reaches the component as a VARIANT marking the parameter
        /// as not supplied. Only Type and CalcColumnKey are required.
        /// </summary>
        [DispId(20)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern SGCalculation Add([In()] sgCalculationType Type, [In(), MarshalAs(UnmanagedType.BStr)] string CalcColumnKey, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object CondColumnKey, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Op, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Val1, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Val2);

        /// <summary>
        /// Index here is a 16-bit short, while the indexer takes a VARIANT, so Remove cannot be
        /// given a value above 32767.
        /// </summary>
        [DispId(21)]
        public virtual extern void Remove([In()] short Index);

        [DispId(22)]
        public virtual extern void RemoveAll();

        [DispId(0)]
        public virtual extern SGCalculation this[[In()] object Index] { [DispId(0)] get; }

        [DispId(23)]
        public virtual extern int Count { [DispId(23)] get; }
    }

    /// <summary>
    /// DefaultMember names Value as the member that reflection-based callers resolve to, such as
    /// Type.InvokeMember with an empty name.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("28D20E76-4F3A-11D3-B75C-008048E27A77")]
    [System.Reflection.DefaultMember("Value")]
    public class SGCellClass : IsgCell, SGCell
    {
        [DispId(40)]
        public virtual extern void EnsureVisible();

        [DispId(41)]
        public virtual extern void Redraw();

        [DispId(42)]
        public virtual extern string Text { [DispId(42)] get; [DispId(42)] set; }

        /// <summary>
        /// Value has DispId 43, not 0, so COM late binding does not treat it as the default; only
        /// the managed DefaultMember attribute points at it. Text and Value are separate COM calls.
        /// </summary>
        [DispId(43)]
        public virtual extern object Value { [DispId(43)] get; [DispId(43)] set; }

        [DispId(44)]
        public virtual extern object Tag { [DispId(44)] get; [DispId(44)] set; }

        [DispId(45)]
        public virtual extern SGStyle Style { [DispId(45)] get; }

        [DispId(46)]
        public virtual extern float Top { [DispId(46)] get; }

        [DispId(47)]
        public virtual extern float Height { [DispId(47)] get; }

        [DispId(48)]
        public virtual extern float Width { [DispId(48)] get; }
    }

    /// <summary>
    /// Cells can be enumerated or fetched by a VARIANT index. No Add or Remove is declared, so
    /// cells are not created or deleted through this wrapper.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("28D20E77-4F3A-11D3-B75C-008048E27A77")]
    public class SGCellsClass : IsgCells, SGCells, System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        [DispId(0)]
        public virtual extern SGCell this[[In()] object Index] { [DispId(0)] get; }
    }
    /// <summary>
    /// Most properties are read-write pairs that share one DispId for get and set. Style, ColIndex,
    /// Right, StyleConditions and Visible have only getters, so assigning them does not compile.
    /// Note that Hidden is settable while Visible is not.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("F0A68CB2-9109-11D2-8EBB-008048E27A77")]
    public class SGColumnClass : IsgColumn, SGColumn
    {
        [DispId(50)]
        public virtual extern void Redraw();

        [DispId(51)]
        public virtual extern void SetDefinition([In(), MarshalAs(UnmanagedType.BStr)] string XMLDefinition);

        [DispId(52)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDefinition();

        [DispId(53)]
        public virtual extern void AutoSize();

        [DispId(54)]
        public virtual extern float Width { [DispId(54)] get; [DispId(54)] set; }

        [DispId(55)]
        public virtual extern SGStyle Style { [DispId(55)] get; }

        [DispId(56)]
        public virtual extern sgDataType DataType { [DispId(56)] get; [DispId(56)] set; }

        [DispId(57)]
        public virtual extern string Caption { [DispId(57)] get; [DispId(57)] set; }

        [DispId(58)]
        public virtual extern bool Hidden { [DispId(58)] get; [DispId(58)] set; }

        [DispId(59)]
        public virtual extern sgSortOrder SortOrder { [DispId(59)] get; [DispId(59)] set; }

        [DispId(60)]
        public virtual extern sgSortType SortType { [DispId(60)] get; [DispId(60)] set; }

        [DispId(61)]
        public virtual extern string DBField { [DispId(61)] get; [DispId(61)] set; }

        [DispId(62)]
        public virtual extern bool Frozen { [DispId(62)] get; [DispId(62)] set; }

        [DispId(63)]
        public virtual extern sgCellMerge MergeCells { [DispId(63)] get; [DispId(63)] set; }

        [DispId(64)]
        public virtual extern string Key { [DispId(64)] get; [DispId(64)] set; }

        [DispId(65)]
        public virtual extern int ColIndex { [DispId(65)] get; }

        [DispId(66)]
        public virtual extern float Right { [DispId(66)] get; }

        [DispId(67)]
        public virtual extern SGStyleConditions StyleConditions { [DispId(67)] get; }

        [DispId(68)]
        public virtual extern bool Visible { [DispId(68)] get; }
    }

    /// <summary>
    /// Columns can be reached in three ways: At with an int position, the indexer with a VARIANT,
    /// and Last. Count gives the total.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("F0A68CB3-9109-11D2-8EBB-008048E27A77")]
    public class SGColumnsClass : IsgColumns, SGColumns, System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        [DispId(23)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern SGColumn At([In()] int Position);

        /// <summary>
        /// Add and InsertAt share the optional ColumnKey, which defaults to an empty BSTR when
        /// omitted. InsertAt also takes an int Position, like At and RemoveAt.
        /// </summary>
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern SGColumn Add([In(), MarshalAs(UnmanagedType.BStr)] string ColumnKey = "");

        [DispId(25)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern SGColumn InsertAt([In()] int Position, [In(), MarshalAs(UnmanagedType.BStr)] string ColumnKey = "");

        /// <summary>
        /// Remove takes a VARIANT like the indexer, while RemoveAt takes an int position. Choose
        /// the one that matches the kind of value you hold.
        /// </summary>
        [DispId(26)]
        public virtual extern void Remove([In(), MarshalAs(UnmanagedType.Struct)] object Index);

        [DispId(27)]
        public virtual extern void RemoveAt([In()] int Position);

        /// <summary>
        /// RemoveHeading defaults to true, so RemoveAll() with no argument sends true. Pass false
        /// explicitly to get the other behaviour.
        /// </summary>
        [DispId(28)]
        public virtual extern void RemoveAll([In()] bool RemoveHeading = true);

        [DispId(29)]
        public virtual extern void SetDefinition([In(), MarshalAs(UnmanagedType.BStr)] string XMLDefinition);

        [DispId(30)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDefinition();

        [DispId(0)]
        public virtual extern SGColumn this[[In()] object Index] { [DispId(0)] get; }

        [DispId(31)]
        public virtual extern int Count { [DispId(31)] get; }

        [DispId(32)]
        public virtual extern SGColumn Last { [DispId(32)] get; }
    }

    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("86F749D3-360F-11D3-B736-008048E27A77")]
    public class SGConditionClass : IsgCondition, SGCondition
    {
        /// <summary>
        /// Op and Val1 are required. Val2 is sent as Type.Missing when omitted, and CaseSensitive
        /// defaults to true. Operator, Value1 and Value2 are also exposed as separate read-write
        /// properties.
        /// </summary>
        [DispId(20)]
        public virtual extern void Set([In()] sgOperator Op, [In(), MarshalAs(UnmanagedType.Struct)] object Val1, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Val2, [In()] bool CaseSensitive = true);

        [DispId(21)]
        public virtual extern void SetDefinition([In(), MarshalAs(UnmanagedType.BStr)] string XMLDefinition);

        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDefinition();

        [DispId(23)]
        public virtual extern sgOperator Operator { [DispId(23)] get; [DispId(23)] set; }

        [DispId(24)]
        public virtual extern object Value1 { [DispId(24)] get; [DispId(24)] set; }

        [DispId(25)]
        public virtual extern object Value2 { [DispId(25)] get; [DispId(25)] set; }
    }

    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("5A77B361-9785-11D3-90C2-008048E27A77")]
    public class SGDataObjectClass : IsgDataObject, SGDataObject
    {
        [DispId(1)]
        public virtual extern void Clear();

        /// <summary>
        /// Format is a 16-bit short here but an optional VARIANT in SetData, so a value accepted by
        /// SetData may not fit GetFormat or GetData.
        /// </summary>
        [DispId(2)]
        public virtual extern bool GetFormat([In()] short Format);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetData([In()] short Format);

        /// <summary>
        /// Both parameters are optional, and omitted ones are sent as Type.Missing. SetData() with
        /// no arguments is therefore a valid call on the managed side.
        /// </summary>
        [DispId(4)]
        public virtual extern void SetData([In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Value, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Format);
    }

    /// <summary>
    /// Only enumeration is declared on this wrapper, through DISPID_NEWENUM and the same custom
    /// marshaler the other collections use.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("1314B4C4-D2FB-4CF4-BAB8-5C671D73CD06")]
    public class SGFileListClass : IsgFileList, SGFileList, System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }

    [ComImport()]
    [Guid("ED32A589-3A0B-4B7C-AEC3-FD77BE997FEE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SGFiltersClass : IsgFilters, SGFilters, System.Collections.IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// SearchFlags defaults to sgSearchFlag.sgSearchDefault, while Action has no default.
        /// ClearMarkers takes the same sgFilterAction type.
        /// </summary>
        [DispId(20)]
        public virtual extern void Apply([In()] sgFilterAction Action, [In()] sgSearchFlag SearchFlags = sgSearchFlag.sgSearchDefault);

        [DispId(21)]
        public virtual extern void ClearMarkers([In()] sgFilterAction Action);

        [DispId(22)]
        public virtual extern void EnableAll();

        [DispId(23)]
        public virtual extern void DisableAll();

        /// <summary>
        /// FilterName, ColKey, Op and Val1 are required. Val2 is sent as Type.Missing when omitted,
        /// the same optional second value used by SGConditionClass.Set.
        /// </summary>
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern SGFilter Add([In(), MarshalAs(UnmanagedType.BStr)] string FilterName, [In(), MarshalAs(UnmanagedType.BStr)] string ColKey, [In()] sgOperator Op, [In(), MarshalAs(UnmanagedType.Struct)] object Val1, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object Val2);

        [DispId(25)]
        public virtual extern void Remove([In(), MarshalAs(UnmanagedType.Struct)] object Index);

        [DispId(26)]
        public virtual extern void RemoveAll();

        [DispId(27)]
        public virtual extern void SetDefinition([In(), MarshalAs(UnmanagedType.BStr)] string XMLDefinition);

        [DispId(28)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDefinition();
    }
}
