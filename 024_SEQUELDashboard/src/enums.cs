/*
 * Declares the component kinds a dashboard can hold, plus delegate signatures for callbacks. These
 * cover mouse hooks, browsing and saving to a host or repository, chart and object property
 * access, refresh and prompting. Many signatures pass ref or out parameters, so a subscriber hands
 * results back by writing into them.
 */
namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Seven component kinds in this declaration order, so their implicit integer values run from 0
    /// for ActionButton to 6 for Chart.
    /// </summary>
    internal enum ComponentType { ActionButton, Text, SequelObject, Graphic, WebPage, Gauge, Chart };

    /// <summary>
    /// The mouse hook signatures take cancel by ref so a subscriber can write a cancel decision
    /// back to whoever raised the event.
    /// </summary>
    public delegate void MouseDownHookEvent(ref bool cancel);

    public delegate void MouseLeftButtonUpHookEvent(ref bool cancel);

    public delegate void MouseMoveHookEvent(ref bool cancel);

    public delegate void MouseRightButtonUpHookEvent(ref bool cancel);

    /// <summary>
    /// Combines a bool result with a ref path, letting the handler both report success and replace
    /// the file name passed in.
    /// </summary>
    public delegate bool delBrowseForGraphicFileRepositoryEvent(ref string GraphicFile);

    public delegate void delBrowseForSequelDashboardHostEvent();

    public delegate void delBrowseForSequelDashboardRepositoryEvent();

    /// <summary>
    /// The five ref strings carry the chosen object's identity and repository location back to the
    /// caller; IncludeScripts is optional and defaults to false.
    /// </summary>
    public delegate void delBrowseForSequelObjectEvent(ref string ObjectSystem, ref string ObjectLibrary, ref string ObjectName, ref string RepositoryFilePath, ref string RepositoryFileName, bool IncludeScripts = false);

    public delegate void delChartCopyPropertiesEvent(System.Windows.Forms.Form chartFormFrom, System.Windows.Forms.Form chartFormTo);

    /// <summary>
    /// The handler must assign the out dictionary before returning, as C# requires for out
    /// parameters.
    /// </summary>
    public delegate void delChartGetPropertiesEvent(System.Windows.Forms.Form form, out System.Collections.Generic.Dictionary<string, string> data);

    public delegate bool delCopyFileFromRepositoryEvent(ref string FileName);

    public delegate void delDashboardClosingEvent();

    public delegate bool delDisplaySequelObjectEvent(ref string ObjectSystem, ref string ObjectLibrary, ref string ObjectName, ref string RepositoryFile, int handle, bool useGlobalVars, System.Collections.Generic.Dictionary<string, string> varDict);

    /// <summary>
    /// Takes its three settings by ref so a handler can fill them in, while delSaveDefaultsEvent
    /// below takes the same three by value.
    /// </summary>
    public delegate void delGetDefaultsEvent(ref System.Drawing.Color WorkspaceColor, ref bool SnapToGrid, ref int GridSpacing);

    public delegate void delProcessActionEvent(string Action);

    /// <summary>
    /// Success is a ref flag rather than a return value, so the caller reads the outcome from it
    /// after the call.
    /// </summary>
    public delegate void delSaveDashboardToHostEvent(string vptfile, ref string ObjectLibrary, ref string ObjectName, ref string ObjectDescription, bool PromptForUserspace, ref bool Success);

    public delegate void delSaveDashboardToRepositoryEvent(string vptfile, ref string ObjectLibrary, ref string ObjectName, ref string RepositoryName, ref string RepositoryFilePath, ref string RepositoryFileName, ref string RepositoryFileDescription, bool PromptForRepositoryFile, ref bool Success);

    public delegate void delSaveDefaultsEvent(System.Drawing.Color WorkspaceColor, bool SnapToGrid, int GridSpacing);

    public delegate void delSequelObjectCreateNewChart(System.Windows.Forms.Form form, int rs, int re, int cs, int ce, int handle);

    public delegate bool delSequelObjectExistsEvent(string ObjectSystem, string ObjectLibrary, string ObjectName, ref string rtnMsg);

    /// <summary>
    /// Like the chart creation signature above, this takes a form and the four ints rs, re, cs, ce;
    /// the result comes back through the out string.
    /// </summary>
    public delegate void delSequelObjectGetGridDataEvent(System.Windows.Forms.Form form, int rs, int re, int cs, int ce, out string data);

    public delegate void delSequelObjectGetPropertyEvent(System.Windows.Forms.Form form, string property, ref string value);

    public delegate void delSequelObjectGetVariableDefEvent(System.Windows.Forms.Form form, out System.Collections.Generic.Dictionary<string, string> varDict);

    public delegate void delSequelObjectLoadChart(System.Windows.Forms.Form form, string vptfile, string chartkey, int handle);

    public delegate void delSequelObjectRefreshAll(System.Collections.Generic.List<System.Windows.Forms.Form> forms);

    public delegate void delSequelObjectRepromptAll(System.Collections.Generic.List<System.Windows.Forms.Form> forms);

    public delegate void delSequelObjectSetPropertyEvent(System.Windows.Forms.Form form, string property, string value);

    public delegate void delSequelObjectSetRefreshEvent(System.Windows.Forms.Form form, int Seconds);

    public delegate void delSequelObjectShowMenuEvent(System.Windows.Forms.Form form, bool ShowMenu);

    public delegate void delSequelObjectShowPrompt(string[] objArray, string[] varArray, ref bool success);

    public delegate void delShowChartPropertiesEvent(System.Windows.Forms.Form form);

    public delegate void delShowHelpEvent(int index);

    public delegate void delShowShortcutEvent(string objSys, string objLib, string objName, string RepositoryFilePath, string RepositoryFileName, ref string objAction);
}
