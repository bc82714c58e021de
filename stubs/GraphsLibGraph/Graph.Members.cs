// Stand-in for the Graph ActiveX control (graph32): the _DGraph members, each kept in the graph's store.
namespace GraphsLib
{
    public partial class Graph
    {
        /// <summary>The element type of each kept array, so a value set in any form is kept as the control types it.</summary>
        private static readonly System.Collections.Generic.Dictionary<string, System.Type> ItemTypes = new System.Collections.Generic.Dictionary<string, System.Type>
        {
            { "GraphData", typeof(float) },
            { "DataLabelText", typeof(string) },
            { "EBarGraphDataMinus", typeof(float) },
            { "EBarGraphDataPlus", typeof(float) },
            { "EBarXPosDataMinus", typeof(float) },
            { "EBarXPosDataPlus", typeof(float) },
            { "ExtraData", typeof(short) },
            { "FName", typeof(string) },
            { "FSize", typeof(short) },
            { "FStyle", typeof(short) },
            { "LabelText", typeof(string) },
            { "LegendText", typeof(string) },
            { "OverlayGraphData", typeof(float) },
            { "PatternData", typeof(short) },
            { "SDKInfo", typeof(float) },
            { "SymbolData", typeof(short) },
            { "Tool", typeof(short) },
            { "XPosData", typeof(float) },
            { "YLabelText", typeof(string) },
            { "ZLabelText", typeof(string) },
            { "ZPosData", typeof(float) },
            { "PrintInfo", typeof(int) },
            { "DataField", typeof(string) },
            { "MapRefStrings", typeof(string) },
            { "OverlayExtraData", typeof(short) },
            { "OverlayXPosData", typeof(float) },
            { "TrendSet", typeof(short) },
            { "XPosField", typeof(string) },
            { "OverlayTrendSet", typeof(short) },
            { "EnhFontBehavior", typeof(short) },
            { "FSizeEx", typeof(short) },
            { "ColorData", typeof(short) },
        };

        float _DGraph.get_Data(short Index) { return Item<float>("GraphData", Index); }
        void _DGraph.set_Data(short Index, float p1) { SetItem("GraphData", Index, p1); }
        string _DGraph.get_DataLabel(short Index) { return Item<string>("DataLabelText", Index); }
        void _DGraph.set_DataLabel(short Index, string p1) { SetItem("DataLabelText", Index, p1); }
        float _DGraph.get_EBarDataMinus(short Index) { return Item<float>("EBarGraphDataMinus", Index); }
        void _DGraph.set_EBarDataMinus(short Index, float p1) { SetItem("EBarGraphDataMinus", Index, p1); }
        float _DGraph.get_EBarDataPlus(short Index) { return Item<float>("EBarGraphDataPlus", Index); }
        void _DGraph.set_EBarDataPlus(short Index, float p1) { SetItem("EBarGraphDataPlus", Index, p1); }
        float _DGraph.get_EBarXPosMinus(short Index) { return Item<float>("EBarXPosDataMinus", Index); }
        void _DGraph.set_EBarXPosMinus(short Index, float p1) { SetItem("EBarXPosDataMinus", Index, p1); }
        float _DGraph.get_EBarXPosPlus(short Index) { return Item<float>("EBarXPosDataPlus", Index); }
        void _DGraph.set_EBarXPosPlus(short Index, float p1) { SetItem("EBarXPosDataPlus", Index, p1); }
        short _DGraph.get_Extra(short Index) { return Item<short>("ExtraData", Index); }
        void _DGraph.set_Extra(short Index, short p1) { SetItem("ExtraData", Index, p1); }
        string _DGraph.get_FName(short Index) { return Item<string>("FName", Index); }
        void _DGraph.set_FName(short Index, string p1) { SetItem("FName", Index, p1); }
        short _DGraph.get_FSize(short Index) { return Item<short>("FSize", Index); }
        void _DGraph.set_FSize(short Index, short p1) { SetItem("FSize", Index, p1); }
        short _DGraph.get_FStyle(short Index) { return Item<short>("FStyle", Index); }
        void _DGraph.set_FStyle(short Index, short p1) { SetItem("FStyle", Index, p1); }
        string _DGraph.get_Label(short Index) { return Item<string>("LabelText", Index); }
        void _DGraph.set_Label(short Index, string p1) { SetItem("LabelText", Index, p1); }
        string _DGraph.get_Legend(short Index) { return Item<string>("LegendText", Index); }
        void _DGraph.set_Legend(short Index, string p1) { SetItem("LegendText", Index, p1); }
        float _DGraph.get_OverlayData(short Index) { return Item<float>("OverlayGraphData", Index); }
        void _DGraph.set_OverlayData(short Index, float p1) { SetItem("OverlayGraphData", Index, p1); }
        short _DGraph.get_Pattern(short Index) { return Item<short>("PatternData", Index); }
        void _DGraph.set_Pattern(short Index, short p1) { SetItem("PatternData", Index, p1); }
        float _DGraph.get_SDKInfo(short Index) { return Item<float>("SDKInfo", Index); }
        short _DGraph.get_Symbol(short Index) { return Item<short>("SymbolData", Index); }
        void _DGraph.set_Symbol(short Index, short p1) { SetItem("SymbolData", Index, p1); }
        short _DGraph.get_Tool(short Index) { return Item<short>("Tool", Index); }
        void _DGraph.set_Tool(short Index, short p1) { SetItem("Tool", Index, p1); }
        float _DGraph.get_XPos(short Index) { return Item<float>("XPosData", Index); }
        void _DGraph.set_XPos(short Index, float p1) { SetItem("XPosData", Index, p1); }
        string _DGraph.get_YLabel(short Index) { return Item<string>("YLabelText", Index); }
        void _DGraph.set_YLabel(short Index, string p1) { SetItem("YLabelText", Index, p1); }
        string _DGraph.get_ZLabel(short Index) { return Item<string>("ZLabelText", Index); }
        void _DGraph.set_ZLabel(short Index, string p1) { SetItem("ZLabelText", Index, p1); }
        float _DGraph.get_ZPos(short Index) { return Item<float>("ZPosData", Index); }
        void _DGraph.set_ZPos(short Index, float p1) { SetItem("ZPosData", Index, p1); }
        int _DGraph.get_PrintInfo(short Index) { return Item<int>("PrintInfo", Index); }
        void _DGraph.set_PrintInfo(short Index, int p1) { SetItem("PrintInfo", Index, p1); }
        string _DGraph.get_DataField(short Index) { return Item<string>("DataField", Index); }
        void _DGraph.set_DataField(short Index, string p1) { SetItem("DataField", Index, p1); }
        string _DGraph.get_MapRefString(short Index) { return Item<string>("MapRefStrings", Index); }
        void _DGraph.set_MapRefString(short Index, string p1) { SetItem("MapRefStrings", Index, p1); }
        short _DGraph.get_OverlayExtra(short Index) { return Item<short>("OverlayExtraData", Index); }
        void _DGraph.set_OverlayExtra(short Index, short p1) { SetItem("OverlayExtraData", Index, p1); }
        float _DGraph.get_OverlayXPos(short Index) { return Item<float>("OverlayXPosData", Index); }
        void _DGraph.set_OverlayXPos(short Index, float p1) { SetItem("OverlayXPosData", Index, p1); }
        short _DGraph.get_TrendSet(short Index) { return Item<short>("TrendSet", Index); }
        void _DGraph.set_TrendSet(short Index, short p1) { SetItem("TrendSet", Index, p1); }
        string _DGraph.get_XPosField(short Index) { return Item<string>("XPosField", Index); }
        void _DGraph.set_XPosField(short Index, string p1) { SetItem("XPosField", Index, p1); }
        short _DGraph.get_OverlayTrendSet(short Index) { return Item<short>("OverlayTrendSet", Index); }
        void _DGraph.set_OverlayTrendSet(short Index, short p1) { SetItem("OverlayTrendSet", Index, p1); }
        short _DGraph.get_EnhFontBehavior(short Index) { return Item<short>("EnhFontBehavior", Index); }
        void _DGraph.set_EnhFontBehavior(short Index, short p1) { SetItem("EnhFontBehavior", Index, p1); }
        short _DGraph.get_FSizeEx(short Index) { return Item<short>("FSizeEx", Index); }
        void _DGraph.set_FSizeEx(short Index, short p1) { SetItem("FSizeEx", Index, p1); }
        short _DGraph.get_Color(short Index) { return Item<short>("ColorData", Index); }
        void _DGraph.set_Color(short Index, short p1) { SetItem("ColorData", Index, p1); }
        short _DGraph.BorderStyle { get { return (short)Get("BorderStyle"); } set { Set("BorderStyle", value); } }
        AutoIncConstants _DGraph.AutoInc { get { return (AutoIncConstants)Get("AutoInc"); } set { Set("AutoInc", value); } }
        string _DGraph.Backdrop { get { return (string)Get("Backdrop"); } set { Set("Backdrop", value); } }
        BackdropStyleConstants _DGraph.BackdropStyle { get { return (BackdropStyleConstants)Get("BackdropStyle"); } set { Set("BackdropStyle", value); } }
        short _DGraph.Background { get { return (short)Get("Background"); } set { Set("Background", value); } }
        BackgroundStyleConstants _DGraph.BackgroundStyle { get { return (BackgroundStyleConstants)Get("BackgroundStyle"); } set { Set("BackgroundStyle", value); } }
        BackgroundUseConstants _DGraph.BackgroundUse { get { return (BackgroundUseConstants)Get("BackgroundUse"); } set { Set("BackgroundUse", value); } }
        string _DGraph.BottomTitle { get { return (string)Get("BottomTitle"); } set { Set("BottomTitle", value); } }
        short _DGraph.CageEdgeColor { get { return (short)Get("CageEdgeColor"); } set { Set("CageEdgeColor", value); } }
        CageFlipConstants _DGraph.CageFlip { get { return (CageFlipConstants)Get("CageFlip"); } set { Set("CageFlip", value); } }
        CageStyleConstants _DGraph.CageStyle { get { return (CageStyleConstants)Get("CageStyle"); } set { Set("CageStyle", value); } }
        short _DGraph.CageWallColor { get { return (short)Get("CageWallColor"); } set { Set("CageWallColor", value); } }
        object _DGraph.ColorData { get { return Item<object>("ColorData", CurrentPoint); } set { SetItem("ColorData", CurrentPoint, value); } }
        string _DGraph.CtlVersion { get { return (string)Get("CtlVersion"); } set { Set("CtlVersion", value); } }
        short _DGraph.CurveOrder { get { return (short)Get("CurveOrder"); } set { Set("CurveOrder", value); } }
        short _DGraph.CurveSteps { get { return (short)Get("CurveSteps"); } set { Set("CurveSteps", value); } }
        CurveTypeConstants _DGraph.CurveType { get { return (CurveTypeConstants)Get("CurveType"); } set { Set("CurveType", value); } }
        DataLabelsConstants _DGraph.DataLabels { get { return (DataLabelsConstants)Get("DataLabels"); } set { Set("DataLabels", value); } }
        object _DGraph.DataLabelText { get { return Item<object>("DataLabelText", Flat); } set { SetItem("DataLabelText", Flat, value); } }
        DrawStyleConstants _DGraph.DrawStyle { get { return (DrawStyleConstants)Get("DrawStyle"); } set { Set("DrawStyle", value); } }
        object _DGraph.EBarGraphDataMinus { get { return Item<object>("EBarGraphDataMinus", Flat); } set { SetItem("EBarGraphDataMinus", Flat, value); } }
        object _DGraph.EBarGraphDataPlus { get { return Item<object>("EBarGraphDataPlus", Flat); } set { SetItem("EBarGraphDataPlus", Flat, value); } }
        EBarSourceConstants _DGraph.EBarSource { get { return (EBarSourceConstants)Get("EBarSource"); } set { Set("EBarSource", value); } }
        EBarStyleConstants _DGraph.EBarStyle { get { return (EBarStyleConstants)Get("EBarStyle"); } set { Set("EBarStyle", value); } }
        EBarUseConstants _DGraph.EBarUse { get { return (EBarUseConstants)Get("EBarUse"); } set { Set("EBarUse", value); } }
        float _DGraph.EBarValue { get { return (float)Get("EBarValue"); } set { Set("EBarValue", value); } }
        object _DGraph.EBarXPosDataMinus { get { return Item<object>("EBarXPosDataMinus", Flat); } set { SetItem("EBarXPosDataMinus", Flat, value); } }
        object _DGraph.EBarXPosDataPlus { get { return Item<object>("EBarXPosDataPlus", Flat); } set { SetItem("EBarXPosDataPlus", Flat, value); } }
        short _DGraph.Elevation { get { return (short)Get("Elevation"); } set { Set("Elevation", value); } }
        object _DGraph.ExtraData { get { return Item<object>("ExtraData", CurrentPoint); } set { SetItem("ExtraData", CurrentPoint, value); } }
        short _DGraph.FontFamily { get { return (short)Get("FontFamily"); } set { Set("FontFamily", value); } }
        string _DGraph.FontName { get { return (string)Get("FontName"); } set { Set("FontName", value); } }
        short _DGraph.FontSize { get { return (short)Get("FontSize"); } set { Set("FontSize", value); } }
        FontStyleConstants _DGraph.FontStyle { get { return (FontStyleConstants)Get("FontStyle"); } set { Set("FontStyle", value); } }
        FontUseConstants _DGraph.FontUse { get { return (FontUseConstants)Get("FontUse"); } set { Set("FontUse", value); } }
        short _DGraph.Foreground { get { return (short)Get("Foreground"); } set { Set("Foreground", value); } }
        ForegroundUseConstants _DGraph.ForegroundUse { get { return (ForegroundUseConstants)Get("ForegroundUse"); } set { Set("ForegroundUse", value); } }
        string _DGraph.GraphCaption { get { return (string)Get("GraphCaption"); } set { Set("GraphCaption", value); } }
        short _DGraph.GraphStyle { get { return (short)Get("GraphStyle"); } set { Set("GraphStyle", value); } }
        string _DGraph.GraphTitle { get { return (string)Get("GraphTitle"); } set { Set("GraphTitle", value); } }
        GraphTypeConstants _DGraph.GraphType { get { return (GraphTypeConstants)Get("GraphType"); } set { Set("GraphType", value); } }
        GridLineStyleConstants _DGraph.GridLineStyle { get { return (GridLineStyleConstants)Get("GridLineStyle"); } set { Set("GridLineStyle", value); } }
        GridStyleConstants _DGraph.GridStyle { get { return (GridStyleConstants)Get("GridStyle"); } set { Set("GridStyle", value); } }
        string _DGraph.HelpFile { get { return (string)Get("HelpFile"); } set { Set("HelpFile", value); } }
        HotConstants _DGraph.Hot { get { return (HotConstants)Get("Hot"); } set { Set("Hot", value); } }
        short _DGraph.HotButton { get { return (short)Get("HotButton"); } set { Set("HotButton", value); } }
        int _DGraph.HWin { get { return (int)Get("HWin"); } set { Set("HWin", value); } }
        string _DGraph.ImageFile { get { return (string)Get("ImageFile"); } set { Set("ImageFile", value); } }
        IndexStyleConstants _DGraph.IndexStyle { get { return (IndexStyleConstants)Get("IndexStyle"); } set { Set("IndexStyle", value); } }
        short _DGraph.LabelEvery { get { return (short)Get("LabelEvery"); } set { Set("LabelEvery", value); } }
        LabelsConstants _DGraph.Labels { get { return (LabelsConstants)Get("Labels"); } set { Set("Labels", value); } }
        LabelStyleConstants _DGraph.LabelStyle { get { return (LabelStyleConstants)Get("LabelStyle"); } set { Set("LabelStyle", value); } }
        object _DGraph.LabelText { get { return Item<object>("LabelText", CurrentPoint); } set { SetItem("LabelText", CurrentPoint, value); } }
        string _DGraph.LeftTitle { get { return (string)Get("LeftTitle"); } set { Set("LeftTitle", value); } }
        LeftTitleStyleConstants _DGraph.LeftTitleStyle { get { return (LeftTitleStyleConstants)Get("LeftTitleStyle"); } set { Set("LeftTitleStyle", value); } }
        LegendPosConstants _DGraph.LegendPos { get { return (LegendPosConstants)Get("LegendPos"); } set { Set("LegendPos", value); } }
        short _DGraph.LegendSize { get { return (short)Get("LegendSize"); } set { Set("LegendSize", value); } }
        LegendStyleConstants _DGraph.LegendStyle { get { return (LegendStyleConstants)Get("LegendStyle"); } set { Set("LegendStyle", value); } }
        object _DGraph.LegendText { get { return Item<object>("LegendText", CurrentPoint); } set { SetItem("LegendText", CurrentPoint, value); } }
        LineStatsConstants _DGraph.LineStats { get { return (LineStatsConstants)Get("LineStats"); } set { Set("LineStats", value); } }
        MousePointerConstants _DGraph.MousePointer { get { return (MousePointerConstants)Get("MousePointer"); } set { Set("MousePointer", value); } }
        short _DGraph.NMView { get { return (short)Get("NMView"); } set { Set("NMView", value); } }
        short _DGraph.NumPoints { get { return (short)Get("NumPoints"); } set { Set("NumPoints", value); } }
        short _DGraph.NumSets { get { return (short)Get("NumSets"); } set { Set("NumSets", value); } }
        short _DGraph.NView { get { return (short)Get("NView"); } set { Set("NView", value); } }
        short _DGraph.NWin { get { return (short)Get("NWin"); } set { Set("NWin", value); } }
        short _DGraph.OverlayColor { get { return (short)Get("OverlayColor"); } set { Set("OverlayColor", value); } }
        OverlayGraphConstants _DGraph.OverlayGraph { get { return (OverlayGraphConstants)Get("OverlayGraph"); } set { Set("OverlayGraph", value); } }
        object _DGraph.OverlayGraphData { get { return Item<object>("OverlayGraphData", CurrentPoint); } set { SetItem("OverlayGraphData", CurrentPoint, value); } }
        OverlayGraphStyleConstants _DGraph.OverlayGraphStyle { get { return (OverlayGraphStyleConstants)Get("OverlayGraphStyle"); } set { Set("OverlayGraphStyle", value); } }
        OverlayGraphTypeConstants _DGraph.OverlayGraphType { get { return (OverlayGraphTypeConstants)Get("OverlayGraphType"); } set { Set("OverlayGraphType", value); } }
        short _DGraph.OverlayPattern { get { return (short)Get("OverlayPattern"); } set { Set("OverlayPattern", value); } }
        OverlayPatternedLinesConstants _DGraph.OverlayPatternedLines { get { return (OverlayPatternedLinesConstants)Get("OverlayPatternedLines"); } set { Set("OverlayPatternedLines", value); } }
        OverlaySymbolConstants _DGraph.OverlaySymbol { get { return (OverlaySymbolConstants)Get("OverlaySymbol"); } set { Set("OverlaySymbol", value); } }
        OverlayThickLinesConstants _DGraph.OverlayThickLines { get { return (OverlayThickLinesConstants)Get("OverlayThickLines"); } set { Set("OverlayThickLines", value); } }
        PaletteConstants _DGraph.Palette { get { return (PaletteConstants)Get("Palette"); } set { Set("Palette", value); } }
        object _DGraph.PatternData { get { return Item<object>("PatternData", CurrentPoint); } set { SetItem("PatternData", CurrentPoint, value); } }
        PatternedLinesConstants _DGraph.PatternedLines { get { return (PatternedLinesConstants)Get("PatternedLines"); } set { Set("PatternedLines", value); } }
        short _DGraph.Perspective { get { return (short)Get("Perspective"); } set { Set("Perspective", value); } }
        stdole.IPictureDisp _DGraph.Picture { get { return (stdole.IPictureDisp)Get("Picture"); } set { Set("Picture", value); } }
        PrintStyleConstants _DGraph.PrintStyle { get { return (PrintStyleConstants)Get("PrintStyle"); } set { Set("PrintStyle", value); } }
        string _DGraph.PropertyCaption { get { return (string)Get("PropertyCaption"); } set { Set("PropertyCaption", value); } }
        PropertyPagesConstants _DGraph.PropertyPages { get { return (PropertyPagesConstants)Get("PropertyPages"); } set { Set("PropertyPages", value); } }
        RandomDataConstants _DGraph.RandomData { get { return (RandomDataConstants)Get("RandomData"); } set { Set("RandomData", value); } }
        string _DGraph.RightTitle { get { return (string)Get("RightTitle"); } set { Set("RightTitle", value); } }
        RightTitleStyleConstants _DGraph.RightTitleStyle { get { return (RightTitleStyleConstants)Get("RightTitleStyle"); } set { Set("RightTitleStyle", value); } }
        short _DGraph.Rotation { get { return (short)Get("Rotation"); } set { Set("Rotation", value); } }
        SDKMouseConstants _DGraph.SDKMouse { get { return (SDKMouseConstants)Get("SDKMouse"); } set { Set("SDKMouse", value); } }
        SDKPaintConstants _DGraph.SDKPaint { get { return (SDKPaintConstants)Get("SDKPaint"); } set { Set("SDKPaint", value); } }
        SeeThruConstants _DGraph.SeeThru { get { return (SeeThruConstants)Get("SeeThru"); } set { Set("SeeThru", value); } }
        bool _DGraph.StackedTabs { get { return (bool)Get("StackedTabs"); } set { Set("StackedTabs", value); } }
        short _DGraph.SurfaceColorMax { get { return (short)Get("SurfaceColorMax"); } set { Set("SurfaceColorMax", value); } }
        short _DGraph.SurfaceColorMin { get { return (short)Get("SurfaceColorMin"); } set { Set("SurfaceColorMin", value); } }
        short _DGraph.SurfaceWallColor { get { return (short)Get("SurfaceWallColor"); } set { Set("SurfaceWallColor", value); } }
        object _DGraph.SymbolData { get { return Item<object>("SymbolData", CurrentPoint); } set { SetItem("SymbolData", CurrentPoint, value); } }
        short _DGraph.SymbolSize { get { return (short)Get("SymbolSize"); } set { Set("SymbolSize", value); } }
        ThickLinesConstants _DGraph.ThickLines { get { return (ThickLinesConstants)Get("ThickLines"); } set { Set("ThickLines", value); } }
        short _DGraph.ThisPoint { get { return (short)Get("ThisPoint"); } set { Set("ThisPoint", value); } }
        short _DGraph.ThisSet { get { return (short)Get("ThisSet"); } set { Set("ThisSet", value); } }
        short _DGraph.TickEvery { get { return (short)Get("TickEvery"); } set { Set("TickEvery", value); } }
        TicksConstants _DGraph.Ticks { get { return (TicksConstants)Get("Ticks"); } set { Set("Ticks", value); } }
        ToolbarConstants _DGraph.Toolbar { get { return (ToolbarConstants)Get("Toolbar"); } set { Set("Toolbar", value); } }
        ToolStatConstants _DGraph.ToolStat { get { return (ToolStatConstants)Get("ToolStat"); } set { Set("ToolStat", value); } }
        True3DConstants _DGraph.True3D { get { return (True3DConstants)Get("True3D"); } set { Set("True3D", value); } }
        short _DGraph.True3DDepth { get { return (short)Get("True3DDepth"); } set { Set("True3DDepth", value); } }
        short _DGraph.True3DXGap { get { return (short)Get("True3DXGap"); } set { Set("True3DXGap", value); } }
        short _DGraph.True3DZGap { get { return (short)Get("True3DZGap"); } set { Set("True3DZGap", value); } }
        float _DGraph.XAxisMax { get { return (float)Get("XAxisMax"); } set { Set("XAxisMax", value); } }
        float _DGraph.XAxisMin { get { return (float)Get("XAxisMin"); } set { Set("XAxisMin", value); } }
        short _DGraph.XAxisMinorTicks { get { return (short)Get("XAxisMinorTicks"); } set { Set("XAxisMinorTicks", value); } }
        XAxisPosConstants _DGraph.XAxisPos { get { return (XAxisPosConstants)Get("XAxisPos"); } set { Set("XAxisPos", value); } }
        XAxisStyleConstants _DGraph.XAxisStyle { get { return (XAxisStyleConstants)Get("XAxisStyle"); } set { Set("XAxisStyle", value); } }
        short _DGraph.XAxisTicks { get { return (short)Get("XAxisTicks"); } set { Set("XAxisTicks", value); } }
        object _DGraph.XPosData { get { return Item<object>("XPosData", Flat); } set { SetItem("XPosData", Flat, value); } }
        float _DGraph.YAxisMax { get { return (float)Get("YAxisMax"); } set { Set("YAxisMax", value); } }
        float _DGraph.YAxisMin { get { return (float)Get("YAxisMin"); } set { Set("YAxisMin", value); } }
        short _DGraph.YAxisMinorTicks { get { return (short)Get("YAxisMinorTicks"); } set { Set("YAxisMinorTicks", value); } }
        YAxisPosConstants _DGraph.YAxisPos { get { return (YAxisPosConstants)Get("YAxisPos"); } set { Set("YAxisPos", value); } }
        YAxisStyleConstants _DGraph.YAxisStyle { get { return (YAxisStyleConstants)Get("YAxisStyle"); } set { Set("YAxisStyle", value); } }
        short _DGraph.YAxisTicks { get { return (short)Get("YAxisTicks"); } set { Set("YAxisTicks", value); } }
        YAxisUseConstants _DGraph.YAxisUse { get { return (YAxisUseConstants)Get("YAxisUse"); } set { Set("YAxisUse", value); } }
        object _DGraph.YLabelText { get { return Item<object>("YLabelText", CurrentPoint); } set { SetItem("YLabelText", CurrentPoint, value); } }
        float _DGraph.ZAxisMax { get { return (float)Get("ZAxisMax"); } set { Set("ZAxisMax", value); } }
        float _DGraph.ZAxisMin { get { return (float)Get("ZAxisMin"); } set { Set("ZAxisMin", value); } }
        ZAxisStyleConstants _DGraph.ZAxisStyle { get { return (ZAxisStyleConstants)Get("ZAxisStyle"); } set { Set("ZAxisStyle", value); } }
        short _DGraph.ZAxisTicks { get { return (short)Get("ZAxisTicks"); } set { Set("ZAxisTicks", value); } }
        object _DGraph.ZLabelText { get { return Item<object>("ZLabelText", CurrentPoint); } set { SetItem("ZLabelText", CurrentPoint, value); } }
        object _DGraph.ZPosData { get { return Item<object>("ZPosData", Flat); } set { SetItem("ZPosData", Flat, value); } }
        string _DGraph.DataFields { get { return (string)Get("DataFields"); } set { Set("DataFields", value); } }
        ICursor _DGraph.DataSource { get { return (ICursor)Get("DataSource"); } set { Set("DataSource", value); } }
        string _DGraph.GraphFile { get { return (string)Get("GraphFile"); } set { Set("GraphFile", value); } }
        string _DGraph.GraphName { get { return (string)Get("GraphName"); } set { Set("GraphName", value); } }
        string _DGraph.LabelField { get { return (string)Get("LabelField"); } set { Set("LabelField", value); } }
        string _DGraph.LegendField { get { return (string)Get("LegendField"); } set { Set("LegendField", value); } }
        short _DGraph.Bar2DGap { get { return (short)Get("Bar2DGap"); } set { Set("Bar2DGap", value); } }
        ClipGraphConstants _DGraph.ClipGraph { get { return (ClipGraphConstants)Get("ClipGraph"); } set { Set("ClipGraph", value); } }
        string _DGraph.DataLabelFormat { get { return (string)Get("DataLabelFormat"); } set { Set("DataLabelFormat", value); } }
        string _DGraph.LabelXFormat { get { return (string)Get("LabelXFormat"); } set { Set("LabelXFormat", value); } }
        string _DGraph.LabelYFormat { get { return (string)Get("LabelYFormat"); } set { Set("LabelYFormat", value); } }
        string _DGraph.LabelZFormat { get { return (string)Get("LabelZFormat"); } set { Set("LabelZFormat", value); } }
        short _DGraph.LimitFillPattern { get { return (short)Get("LimitFillPattern"); } set { Set("LimitFillPattern", value); } }
        string _DGraph.LimitHighLabel { get { return (string)Get("LimitHighLabel"); } set { Set("LimitHighLabel", value); } }
        float _DGraph.LimitHighValue { get { return (float)Get("LimitHighValue"); } set { Set("LimitHighValue", value); } }
        short _DGraph.LimitLinePattern { get { return (short)Get("LimitLinePattern"); } set { Set("LimitLinePattern", value); } }
        LimitLinesConstants _DGraph.LimitLines { get { return (LimitLinesConstants)Get("LimitLines"); } set { Set("LimitLines", value); } }
        string _DGraph.LimitLowLabel { get { return (string)Get("LimitLowLabel"); } set { Set("LimitLowLabel", value); } }
        float _DGraph.LimitLowValue { get { return (float)Get("LimitLowValue"); } set { Set("LimitLowValue", value); } }
        short _DGraph.NewLineChar { get { return (short)Get("NewLineChar"); } set { Set("NewLineChar", value); } }
        short _DGraph.RangeMax { get { return (short)Get("RangeMax"); } set { Set("RangeMax", value); } }
        short _DGraph.RangeMin { get { return (short)Get("RangeMin"); } set { Set("RangeMin", value); } }
        SmartLabelsConstants _DGraph.SmartLabels { get { return (SmartLabelsConstants)Get("SmartLabels"); } set { Set("SmartLabels", value); } }
        MissingDataConstants _DGraph.MissingData { get { return (MissingDataConstants)Get("MissingData"); } set { Set("MissingData", value); } }
        object _DGraph.ISVDataSource { get { return Get("ISVDataSource"); } set { Set("ISVDataSource", value); } }
        string _DGraph.LabelXDateInc { get { return (string)Get("LabelXDateInc"); } set { Set("LabelXDateInc", value); } }
        string _DGraph.LabelXDateStart { get { return (string)Get("LabelXDateStart"); } set { Set("LabelXDateStart", value); } }
        LabelXTypeConstants _DGraph.LabelXType { get { return (LabelXTypeConstants)Get("LabelXType"); } set { Set("LabelXType", value); } }
        string _DGraph.MapFile { get { return (string)Get("MapFile"); } set { Set("MapFile", value); } }
        MapFormatConstants _DGraph.MapFormat { get { return (MapFormatConstants)Get("MapFormat"); } set { Set("MapFormat", value); } }
        string _DGraph.MapName { get { return (string)Get("MapName"); } set { Set("MapName", value); } }
        object _DGraph.MapRefStrings { get { return Item<object>("MapRefStrings", CurrentPoint); } set { SetItem("MapRefStrings", CurrentPoint, value); } }
        MissingLineModeConstants _DGraph.MissingLineMode { get { return (MissingLineModeConstants)Get("MissingLineMode"); } set { Set("MissingLineMode", value); } }
        object _DGraph.OverlayExtraData { get { return Item<object>("OverlayExtraData", CurrentPoint); } set { SetItem("OverlayExtraData", CurrentPoint, value); } }
        short _DGraph.OverlayTrendSets { get { return (short)Get("OverlayTrendSets"); } set { Set("OverlayTrendSets", value); } }
        object _DGraph.OverlayXPosData { get { return Item<object>("OverlayXPosData", CurrentPoint); } set { SetItem("OverlayXPosData", CurrentPoint, value); } }
        TickStyleConstants _DGraph.TickStyle { get { return (TickStyleConstants)Get("TickStyle"); } set { Set("TickStyle", value); } }
        short _DGraph.TrendSets { get { return (short)Get("TrendSets"); } set { Set("TrendSets", value); } }
        string _DGraph.XPosFields { get { return (string)Get("XPosFields"); } set { Set("XPosFields", value); } }
        short _DGraph.EnhancedFontBehavior { get { return (short)Get("EnhancedFontBehavior"); } set { Set("EnhancedFontBehavior", value); } }
        short _DGraph.FontSizeEx { get { return (short)Get("FontSizeEx"); } set { Set("FontSizeEx", value); } }
        short _DGraph.ImageFileCompression { get { return (short)Get("ImageFileCompression"); } set { Set("ImageFileCompression", value); } }
        string _DGraph.ADODataSource { get { return (string)Get("ADODataSource"); } set { Set("ADODataSource", value); } }
        string _DGraph.ADODataTable { get { return (string)Get("ADODataTable"); } set { Set("ADODataTable", value); } }
        string _DGraph.ADOWhereClause { get { return (string)Get("ADOWhereClause"); } set { Set("ADOWhereClause", value); } }
        short _DGraph.BarGradients { get { return (short)Get("BarGradients"); } set { Set("BarGradients", value); } }
        short _DGraph.GanttGradients { get { return (short)Get("GanttGradients"); } set { Set("GanttGradients", value); } }
    }
}
