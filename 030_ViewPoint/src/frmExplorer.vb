Imports SEQUEL.Data

Imports ViewPoint.modViewPoint
Imports ViewPoint.frmExplorer.clipboardConstants


Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Data.modConstants
Imports SEQUEL.Data.clsGlobal
Imports SEQUEL.Data.modTrace
Imports SEQUEL.Common.Images
Imports SEQUEL.Dashboard.modDashboard
Imports SEQUEL.Common.Utilities

Imports SEQUEL.ShowCase.Import

Imports System.Management

Imports ADODB
Imports SEQUEL.WizardFramework
Imports SEQUEL.TemplateWizard

<System.Security.SecuritySafeCritical()> _
Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Like every Boolean field declared here, this starts as False and changes only when code
    ''' assigns it.
    ''' </summary>
    Public isLoaded As Boolean
    Dim sErrLogPath As String
    Dim sTrcLogPath As String

    Public CancelledOpen As Boolean
    Public ExtendedObjectInfo As Boolean
    ''' <summary>
    ''' As a Short this level starts at 0 and can only hold values from -32768 to 32767.
    ''' </summary>
    Public ExtendedObjectInfoLevel As Short

    ''' <summary>
    ''' The array stays Nothing until assigned, so any code reading its length must test for Nothing
    ''' first.
    ''' </summary>
    Private selectObjList() As String
    Dim ViewFilter As String
    Private VPfirstRunFlag As Boolean
    ''' <summary>
    ''' This array is also Nothing until assigned, so it needs the same Nothing check before use.
    ''' </summary>
    Dim libraryList As String()
    Dim _showMapOption As Boolean

    Dim repoSelection_sourceFolderPath As String
    Dim repoSelection_sourceRepoName As String
    Dim _repoFldSelNode As TreeNode

    Private _myHandle As Integer

    Dim EditingObjectName As Boolean


    Private mvar_NoCloseFlag As Boolean

    Public imgIcon As imgIcons

    Friend LibraryNode As TreeNode
    Private SystemNode As TreeNode

    ''' <summary>
    ''' The suppression attribute covers only the declaration below. Because the field is
    ''' WithEvents, methods with a Handles clause on it receive its events, and assigning another
    ''' connection moves those handlers to the new object.
    ''' </summary>
    <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Friend WithEvents ActiveConnection As SEQUEL.Data.SEQUELconnection

    ''' <summary>
    ''' These seven flags all start False.
    ''' </summary>
    Private fbDesignAllowed As Boolean
    Private fbAllowClientRW As Boolean
    Private fbAllowRW As Boolean
    Private fbAllowTBL As Boolean
    Private fbAllowScript As Boolean
    Private fbAllowScriptView As Boolean
    Private fbAllowESend As Boolean

    Private LastLibraryName As String
    Private sOpenLibrary As String
    Private GettingLibraries As Boolean
    Private GettingLibrariesTimeout As timeOutStruct

    Private tvwas400MouseButton As Short
    Private LastBand As String
    Private LastSystem As String
    Private DraggingObjects As Boolean
    Private DraggingRightMouse As Boolean
    Public lastColumn As Short
    Public lastIcon As Short
    Public lastColumnRecent As Short
    Public lastIconRecent As Short
    Private lastColumnRightClick As Integer

    Private cSourceFiles As StringCollection

    Friend selExistingSystem As Integer 'item shown in combo when tvw changes
    Private fbAllowWhsBldSet As Boolean
    Private fbAllowWhsBldDef As Boolean


    ''' <summary>
    ''' The repository stays Nothing until assigned, so callers must check for Nothing before use.
    ''' </summary>
    Public CurrentRepository As cSwsRepository

End Class
