Imports ADODB
Imports CrystalDecisions.Shared

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents imgListLarge As System.Windows.Forms.ImageList
    Private allowColResizing As Boolean = False
    Dim _showExcelAddin As Boolean = False
    Private _SelObjName As String = ""
    Private _SelObjRepoName As String = ""
    Private _SelObjRepoFilePath As String = ""
    Private _SelObjRepoFileName As String = ""
    Private repoFolderCopyFlag As Boolean = False
    Private showingWizard As Boolean = False
    Friend existingSystems As New List(Of String)
    Private RestoreMaximized As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when called from Dispose(); during finalization
        ' they may already have been collected.
        If Disposing Then
            ' components stays Nothing unless InitializeComponent created the container.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, so the form's own resources are still released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
