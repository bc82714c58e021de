' Constructor and one read-only property of the viewer form's partial class. The constructor sets
' string fields to empty values and allocates arrays, a list, a lock object, a match delegate and
' a timer before InitializeComponent builds the controls. It then turns off cross-thread call
' checks and creates the regroup facade, while ascobject returns tmpViewObj.
Imports System.Data.OleDb
Imports DDActiveReports2
Imports Microsoft.Win32
Imports SEQUEL.ShowCase.Import
Imports SEQUEL.Data
Imports System.Threading
Imports AxMidaVan
Imports SEQUEL.Common.Utilities
Imports System.Text.RegularExpressions
Imports SEQUEL.Data.DrillDown

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements IRegroupGrid, IFrmViewer, IGraphDataSource

    Public Sub New()
        mvarBorderShown = True
        XMLdataFile = ""
        XMLdataCurrent = False
        loc = ""
        msOverrideXML = ""
        msColKey = ""
        msSortKey = ""
        ' An upper bound of 10 gives 11 slots, indexes 0 through 10.
        GraphList = New frmGrapher(10) {}
        ViewTitle = ""
        ViewPath = ""
        sPrinterPrompt = ""
        HiddenDataViewPosition = ""
        OpenDataPathID = ""
        ' An upper bound of 50 gives 51 elements, 0 through 50.
        Rec = New String(50) {}
        fLibrary = ""
        fFile = ""
        fMember = ""
        fFormat = ""
        fCorrelation = ""
        VPTobjN = ""
        VPTobjGph = ""
        galrinorFileName = ""
        SavedTitle = ""
        subtotallist = New List(Of KeyValuePair(Of String, String))
        getLock = New Object
        badDateEvaluator = New MatchEvaluator(AddressOf HandlerMethod)
        MenuTimer = New System.Windows.Forms.Timer
        mvarSorting = ""
        InitializeComponent()
        ' This shared setting applies to every control in the process, not only to this form.
        Control.CheckForIllegalCrossThreadCalls = False
        _regroupFacade = New RegroupFacade
    End Sub

    Public ReadOnly Property ascobject As SEQUEL.Data.SEQUELobject
        Get
            Return tmpViewObj
        End Get
    End Property
End Class
