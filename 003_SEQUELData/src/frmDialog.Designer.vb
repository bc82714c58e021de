Imports Microsoft.VisualBasic.Compatibility
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmDialog
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        bogushandle = Me.Handle.ToInt32
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cboSystem As System.Windows.Forms.ComboBox
    Public WithEvents chkPhysical As System.Windows.Forms.CheckBox
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents picFolder As System.Windows.Forms.PictureBox
    Public WithEvents txtSaveIn As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdUpLevel As System.Windows.Forms.Button
    Public WithEvents cboPublicAut As System.Windows.Forms.ComboBox
    Public WithEvents cboFormat As System.Windows.Forms.ComboBox
    Public WithEvents cboMember As System.Windows.Forms.ComboBox
    Public WithEvents _lvwSaveIn_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvwSaveIn_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvwSaveIn_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwSaveIn As System.Windows.Forms.ListView
    Public WithEvents ImgSaveAs As System.Windows.Forms.ImageList
    Public WithEvents _optOption_0 As System.Windows.Forms.RadioButton
    Public WithEvents lblPublicAut As System.Windows.Forms.Label
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblFormat As System.Windows.Forms.Label
    Public WithEvents lblMember As System.Windows.Forms.Label
    Public WithEvents lblName As System.Windows.Forms.Label
    Public WithEvents lblLibrary As System.Windows.Forms.Label
    Public WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents icboSaveIn As SEQUEL.Data.ComboBoxEx
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
#End Region

    Private saveFormModifier As Integer
    Private bogushandle As Integer
    Private skipTextChanged As Boolean
    Private dialogSetupComplete As Boolean
    Private gettingSubtypesFlag As Boolean
    Private tm As Double
    Private preList As String
    Private preLib As String
    Public mvarDialog As SEQUELdialog
    Public formLoaded As Boolean
    Private OpenLibrary As String
    Private OpenLibl As String
    Private CurrentIndex As Short
    Private OrigViewName As String
    Private OrigViewLib As String
    Private objDatabase As String
    Private objSyntax As String
    Private objLib As String
    Private objName As String
    Private objMbr As String
    Private objFmt As String
    Private objType As String
    Private objSubtype As String
    Private objDescription As String
    Private objPublicAuthority As String
    Private selectedObject As Boolean
    Private NoLibraryChange As Boolean
    Private WarnIfExists As Boolean
    Private GettingFormatsFlag As Boolean
    Private GettingMembersFlag As Boolean
    Private skipResize As Boolean
    Private ckMember As Boolean
    Private ckFormat As Boolean
    Private formMode As SEQUELdialog.enum_dspMode
    Private keepDescription As Boolean
    Private showSourceFilesOnly As Boolean
    Private showDataFilesOnly As Boolean
    Private showOptionFilesOnly As Boolean
    Private includeScriptViews As Boolean
    Private objectIsReadOnly As Boolean
    Private filterArray() As String
    Private objListType As Short
    Private saveData As Boolean
    Private dataFiltered As Boolean
    Private showFavorites As Boolean
    Private showSystem As Boolean
    Private userFavorites() As typFavorite
    Private gotExtendedObjectInfo As Boolean
    Private FavoritesWarningShown As Boolean
    Private loadingSavedData As Boolean
    Private loadingObjects As Boolean
    Private loadingObjectType As String
    Private chkFmt_lib, chkFmt_file, chkFmt_format As String
    Private formatOK As Boolean
    Private chkMbr_lib, chkMbr_file, chkMbr_member As String
    Private memberOK As Boolean
    Private fileLoad_lib, fileLoad_file As String
    Private currLib As String
    Private blnUserfavoritesLoaded As Boolean
End Class
