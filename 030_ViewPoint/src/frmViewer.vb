' Declares the state of a viewer form that shows data in two grid controls, with a menu bar,
' toolbar, context menus, status strip and timers. The form implements IRegroupGrid, IFrmViewer
' and IGraphDataSource. Dispose is the only method with a body here. The remaining fields are
' state shared across the partial class: sort key and direction, the current row and column,
' record and group counts, the list of graph forms, the data object, connection and option
' references, and refresh timing. Declaring a field WithEvents lets Handles clauses bind to it,
' and assigning a new instance moves those handlers from the old object to the new one.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports ViewPointNetGauge.MeterSkins
Imports Microsoft.Win32
Imports System.ComponentModel
Imports SEQUEL.Data.DrillDown
Imports System.Text
Imports System.Text.RegularExpressions
Imports AxMidaVan
Imports SEQUEL.Common.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements SEQUEL.Data.DrillDown.IRegroupGrid
    Implements IFrmViewer
    Implements IGraphDataSource

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (Disposing True), because
        ' during finalization the objects they reference may already have been collected.
        If Disposing Then
            ' The components container stays Nothing unless something was added to it, so the
            ' check prevents a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always releases its window handle and child
        ' controls, even when called from the finalizer.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can bind to ToolTip1's events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' The four timers are WithEvents so their Tick handlers attach through Handles, and these Tick
    ''' events fire on the UI thread.
    ''' </summary>
    Public WithEvents tmrShowMe As System.Windows.Forms.Timer
    Public WithEvents tmrResize As System.Windows.Forms.Timer
    Public WithEvents tmrRefresh As System.Windows.Forms.Timer
    Public WithEvents tmrView As System.Windows.Forms.Timer
    ''' <summary>
    ''' Like the other controls here, this is Public, so code outside the form can reach and change
    ''' it directly.
    ''' </summary>
    Public WithEvents txtResult As System.Windows.Forms.TextBox
    Public WithEvents lblGrpText As System.Windows.Forms.Label
    Public WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSaveResultsAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miExportXLS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSaveWindowDefinitions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPageSetup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miAttributes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miReprompt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCopyWithHeadings As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miHideSelectedColumns As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miUnhideSelectedColumns As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miExpand As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCollapse As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miAdditionalOptions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miReposition As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miRefresh As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miLibraryList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miOptionFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miCreateGraph As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miViewJoblog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSessionJoblog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miContents As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miFormat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miLayout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Public WithEvents tsbSaveResultsAs As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbPrintNow As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbPrintPreview As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbViewMode As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbNextRec As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbPrevRec As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbAscending As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbDescending As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbReprompt As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tsbCreateGraph As System.Windows.Forms.ToolStripButton
    Public WithEvents tsbOptionDrop As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents miSortAscending As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSortDescending As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSortNone As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popupColumn As System.Windows.Forms.ContextMenuStrip
    Public WithEvents popSort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popHideSelectedColumns As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popUnhideSelectedColumns As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popWordwrap As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popAscending As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popDescending As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popNone As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents popupRow As System.Windows.Forms.ContextMenuStrip
    Public WithEvents BogusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsbDrill As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Both grids are ActiveX wrapper controls from the AxMidaVan namespace, and their events bind
    ''' through Handles like the standard controls.
    ''' </summary>
    Public WithEvents grdView As AxMidaVan.AxSGGrid
    Public WithEvents grdRow As AxMidaVan.AxSGGrid
    Public WithEvents lblNoRecords As System.Windows.Forms.Label
    Public WithEvents miDebug As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents miSubtotals As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsbSubtotals As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Public and not WithEvents, so events raised by the dashboard object are not handled through
    ''' this field.
    ''' </summary>
    Public sequelDashboard As SequelDashboard

    Private mvarBorderShown As Boolean
    ''' <summary>
    ''' Holds a MidaVan.SGCell and stays Nothing until a cell is assigned.
    ''' </summary>
    Private FirstSelectedCell As MidaVan.SGCell
    Private XMLdataFile As String
    ''' <summary>
    ''' Starts False, as Boolean fields do until they are set.
    ''' </summary>
    Private XMLdataCurrent As Boolean
    Private loc As String
    Public isLoaded As Boolean
    Public mbFromDesign As Boolean
    Public mbRegroupView As Boolean ' Flag set by Option Screens
    Public msOverrideXML As String
    ''' <summary>
    ''' Declared two-dimensional with no bounds, so the array is Nothing until a ReDim sizes it, and
    ''' indexing it earlier throws.
    ''' </summary>
    Private msColAttr(,) As String 'Note: THIS ARRAY IS 1 BASED for recs! (Field (column) index is 0 based!)
    Private mbHyperlinks As Boolean
    Private mbFullXMLLoaded As Boolean
    Private mbCharAlignRight As Boolean
    Private mlCurRow As Integer
    ''' <summary>
    ''' Short holds -32768 to 32767, a narrower range than the Integer used for the current row, so
    ''' a column index past 32767 overflows.
    ''' </summary>
    Private miCurCol As Short
    ''' <summary>
    ''' In VB.NET Long is 64 bits, wider than the Integer and Short fields around it, so assigning
    ''' it to them can overflow.
    ''' </summary>
    Private mlColChg As Long
    Private miRowsPerPage As Short
    Private miFieldCount As Short
    Private miRestoreLevel As Short
    Private mbRefreshData As Boolean
    Private miScrollPos As Short

    ''' <summary>
    ''' Constants are fixed at compile time and their values are inlined where they are used, so
    ''' they cannot be changed at run time.
    ''' </summary>
    Private Const FIXEDROWS As Short = 1
    Private Const GroupSize As Short = 50

    ' --------------------------------------------------------------------------------------
    ' ----------------------------------------------------------------- Defaults
    ' --------------------------------------------------------------------------------------

    Private msColKey As String
    ''' <summary>
    ''' Starts as Nothing, not an empty string, until it is assigned.
    ''' </summary>
    Private msSortKey As String
    Private miSortDir As Short
    ''' <summary>
    ''' A Single represents whole numbers exactly only up to 16,777,216, so a count of 16,777,217
    ''' stored here reads back as 16,777,216, and it is kept apart from the Integer RecordCnt.
    ''' </summary>
    Private RecordCount As Single

    Public GraphCnt As Short

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim sizes it, and GraphCnt, a
    ''' Short, starts at 0.
    ''' </summary>
    Private GraphList() As frmGrapher
    Public GraphColumn As Short
    Public GraphColumnCnt As Short
    Private GaugeNeedsAll As Boolean


    ' --------------------------------------------------------------------------------------
    ' ----------------------------------------------------------------- Data Variables
    ' --------------------------------------------------------------------------------------

    Public WithEvents tmpViewObj As SEQUEL.Data.SEQUELobject
    ''' <summary>
    ''' The connection and data object are Public WithEvents, so assigning them from outside the
    ''' form also moves this form's event handlers to the new instance.
    ''' </summary>
    Public WithEvents tmpConnection As SEQUEL.Data.SEQUELconnection
    ''' <summary>
    ''' Unlike tmpConnection it is Private, so only this class can swap the option object whose
    ''' events it handles.
    ''' </summary>
    Private WithEvents tmpOption As SEQUEL.Data.SEQUELoption
    Public ViewTitle As String
    Public ViewPath As String
    Public PrintThisView As Boolean

    Public sPrinterPrompt As String
    Public AllRecordsRetrieved As Boolean
    Public WarnedAboutRecords As Boolean
    Public HideDataView As Boolean 'Flag set in the .GALRINOR file and when creating graphs
    Private mvarHideDataViewInDashboard As Boolean 'Made a property to be able to set the values - ticket 184
    Public HiddenDataViewPosition As String  'Flag set in the .GALRINOR file
    Public PrintVPTobjects As Boolean  'Only used if printing an entire workbook

    ''' <summary>
    ''' The fields from here through fNumber are Private, start as Nothing or 0, and only this class
    ''' can set them.
    ''' </summary>
    Private OpenDataPathID As String
    Private OptionCnt As Short
    ''' <summary>
    ''' Integer counter, separate from the Single RecordCount declared above.
    ''' </summary>
    Private RecordCnt As Integer
    Private RecsProcessed As Integer
    Private GroupCount As Short
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim sizes it.
    ''' </summary>
    Private Rec() As String
    Private OptionsFilled As Boolean
    Private resetRecordCount As Boolean
    Private DataThousandsSeparator As String
    Private ReplaceThousandsSeparator As Boolean
    Private NewThousandsSeparator As String
    Private showRegroupOption As Boolean
    Private gettingFields As Boolean

    Private fLibrary As String
    Private fFile As String
    Private fMember As String
    Private fFormat As String
    Private fCorrelation As String
    Private fNumber As Short


    'GRAPH
    Public VPTobjN As String
    Private VPTobjGph As String
    Public inClassicDashboard As Boolean
    Public tmpClassicDashboard As cDashboard
    Public saveVarsInGALRINOR As Boolean

    Private galrinorFileName As String
    ''' <summary>
    ''' Single values lose whole-number precision beyond 16,777,216, so elapsed times computed from
    ''' large tick values get coarse.
    ''' </summary>
    Private objectRunTime_First As Single 'VB6.TickCount
    Private objectRunTime_Last As Single 'VB6.TickCount
    Private objectRunTime_Elapsed As Single
    Private grdViewHeight As Single 'Can be removed
    Private grdViewWidth As Single 'Can be removed
    Private grdRowHeight As Single 'Can be removed
    Private grdRowWidth As Single 'Can be removed

    ''' <summary>
    ''' An Integer field starts at 0, so the rate is 0 until it is assigned.
    ''' </summary>
    Public autoRefreshRate As Integer 'So that there is no default refresh rate
    Public lastRefreshTime As Single

    Private refreshingDataFlag As Boolean
    Private SavedTitle As String

    ''' <summary>
    ''' The leading underscore marks it as a backing field, and WithEvents lets Handles clauses bind
    ''' to the regroup facade's events.
    ''' </summary>
    Private WithEvents _regroupFacade As SEQUEL.Data.DrillDown.RegroupFacade

    ''' <summary>
    ''' A list of pairs, unlike a Dictionary, keeps insertion order and allows duplicate keys, and
    ''' it stays Nothing until created with New.
    ''' </summary>
    Private subtotallist As List(Of KeyValuePair(Of String, String))

    ''' <summary>
    ''' Must hold an object instance before any SyncLock uses it, because SyncLock on Nothing throws
    ''' at run time.
    ''' </summary>
    Private getLock As Object 'used to lock while getting field names

    ''' <summary>
    ''' A MatchEvaluator takes each Regex Match and returns the text that Regex.Replace puts in its
    ''' place.
    ''' </summary>
    Private badDateEvaluator As System.Text.RegularExpressions.MatchEvaluator

    ''' <summary>
    ''' With System.Windows.Forms imported and neither System.Timers nor System.Threading imported,
    ''' Timer resolves to the Windows Forms timer, so its Tick runs on the UI thread.
    ''' </summary>
    Private WithEvents MenuTimer As Timer

    ''' <summary>
    ''' Starts as Nothing until a sort value is stored.
    ''' </summary>
    Private mvarSorting As String 'Check the current sort value

End Class
