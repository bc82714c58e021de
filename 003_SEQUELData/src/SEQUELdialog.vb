' Holds the settings for a save/open dialog for choosing objects, exposed to COM, and shows
' frmDialog in save or open mode. A caller sets properties and then calls ShowSave or ShowOpen.
' Each of those builds a new form, passes this instance to it through tmpDialog, and then sets
' clearFlag, so that the first property set in the next round resets most settings through
' clearObject. The Friend members saveFormData and loadSavedData keep a snapshot of the last
' library listing, so a reopened dialog can refill its list without reading it again. They use the
' frm field, so they work only while a dialog is open.
Option Strict Off
Option Explicit On

<ComClass(SEQUELdialog.ClassId, SEQUELdialog.InterfaceId, SEQUELdialog.EventsId)> _
Public Class SEQUELdialog
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Fixed identifiers handed to ComClass for the class, its interface and its events interface;
    ''' changing any of them changes the COM identity that clients bind to.
    ''' </summary>
    Public Const ClassId As String = "660b9e83-eebb-4b5e-8f26-0dd313f50ea0"
    Public Const InterfaceId As String = "fa86b2fc-c6bc-4c0e-b13c-9c7b26dfa5d0"
    Public Const EventsId As String = "1e659795-e340-4ab2-a68f-00709edc5e8e"

    ''' <summary>
    ''' One entry per list row in the savedData snapshot; the strings are marshalled as BSTRs and
    ''' the icon index as a 2-byte integer.
    ''' </summary>
    Public Structure objDescription_t
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public objName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public objType As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> Public objText As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.I2)> Public objIcon As Short
    End Structure
    Private mvarobjType As String
    Private mvarobjSubType As String
    Private mvarCancelError As Boolean
    Private mvarDialogTitle As String
    Private mvarOKbuttonText As String
    Private mvarOptions As String
    Private mvarOptionSelected As Short
    Private mvarobjLibrary As String
    Private mvarobjSystem As String
    Private mvarobjDatabase As String
    Private mvarobjSyntax As String
    Private mvarobjName As String
    Private mvarobjMember As String
    Private mvarobjFormat As String
    Private mvarUseSmallTextLimit As Boolean
    Private mvarConnection As SEQUELconnection
    Private mvarCancelled As Boolean
    Private mvarflags As Integer
    Private mvarNameLabel As String
    Private mvarobjectMustExist As Boolean
    Private mvarFileMustExist As Boolean
    Private mvarMemberMustExist As Boolean
    Private mvarFormatMustExist As Boolean
    Private mvarCallingFormHwnd As Object
    Private mvarCallingCOMFormHwnd As Integer
    Private mvarobjDescription As String
    Private mvarobjPublicAuthority As String
    Private mvarMsgInvalidFormat As String
    ''' <summary>
    ''' Set True after each show; while it is set, the next setter that calls clearObject wipes the
    ''' previous round's settings and then clears the flag, so later setters in the same round keep
    ''' their values.
    ''' </summary>
    Private clearFlag As Boolean
    ''' <summary>
    ''' The form for the current show, created fresh by ShowSave or ShowOpen and set back to Nothing
    ''' when the show ends normally.
    ''' </summary>
    Dim frm As frmDialog
    Enum enum_dspMode
        dlgSave = 1
        dlgOpen = 2
    End Enum
    ''' <summary>
    ''' Bit values meant to be combined with Or; for example dlgShowMember Or dlgCheckMember gives
    ''' &amp;H101, and the form tests the bits it needs in parseFlags.
    ''' </summary>
    Enum dlgFlags
        dlgShowMember = &H1   'Show Member button
        dlgShowFormat = &H2   'Show Format button
        dlgCenterDialog = &H4  'Center dialog over parent form
        dlgShowPhysicalFilesOnly = &H8  'Only show physical files
        dlgShowPhysicalOption = &H10 'Add physical option to dialog
        dlgNoLibraryChange = &H20 'Don't allow change of library
        dlgWarnIfExists = &H40  'Warn if object exists in save mode
        dlgMultiSelect = &H80  'Allow multiple object selection in open mode
        dlgCheckMember = &H100  'Verify member is valid
        dlgCheckFormat = &H200  'Verify format is valid
        dlgShowDescription = &H400  'Show description field
        dlgShowPubAuthority = &H800  'Show public authority on save
        dlgShowSourceFilesOnly = &H1000 'filter on source files only
        dlgShowDataFilesOnly = &H2000 'filter on data files
        dlgPersistData = &H4000 ' retain the data on reopening dialog
        dlgShowFavorites = &H8000  'show favorites selector
        dlgShowSystem = &H10000  'show system selector
        dlgReadOnly = &H20000  'show open dialog in readonly if available flag
        dlgIncludeScriptViews = &H40000
    End Enum

    Public objDescription_ As objDescription_t
    ''' <summary>
    ''' Snapshot of the list rows, sized to the row count, so one slot more than there are rows; the
    ''' slot at UBound stays empty and loadSavedData stops before it.
    ''' </summary>
    Private savedData() As objDescription_t
    ''' <summary>
    ''' An empty savedLib means there is no snapshot to restore; the objDatabase, objSystem and
    ''' dlgConnection setters and clearSavedObjectLibrary empty it.
    ''' </summary>
    Private savedLib, savedFil As String
    Private SavedPhy As Boolean
    Private savedType As String
    Private mvarHelpContextID As Integer
    Public selectedFileName As String
    Public Property HelpContextID() As Integer
        Get
            HelpContextID = mvarHelpContextID
        End Get
        Set(ByVal Value As Integer)
            mvarHelpContextID = Value
        End Set
    End Property

    Public Property objPublicAuthority() As String
        Get
            objPublicAuthority = mvarobjPublicAuthority
        End Get
        Set(ByVal Value As String)
            ' Like most setters here, this calls clearObject before storing, so the first
            ' assignment after a show resets the old configuration before it records the new
            ' value.
            Call clearObject()
            mvarobjPublicAuthority = Value
        End Set
    End Property

    Public Property objDescription() As String
        Get
            objDescription = mvarobjDescription
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjDescription = Value
        End Set
    End Property

    Public Property CallingFormHwnd() As Integer
        Get
            ' The field is typed Object, so under Option Strict Off the getter converts it to
            ' Integer on the way out; clearObject sets it back to 0.
            CallingFormHwnd = mvarCallingFormHwnd
        End Get
        Set(ByVal Value As Integer)
            Call clearObject()
            mvarCallingFormHwnd = Value
        End Set
    End Property

    ''' <summary>
    ''' clearObject never resets this field, so the value carries over from one show to the next.
    ''' </summary>
    Public Property CallingCOMFormHwnd As Integer
        Get
            CallingCOMFormHwnd = mvarCallingCOMFormHwnd
        End Get
        Set(value As Integer)
            Call clearObject()
            mvarCallingCOMFormHwnd = Value
        End Set
    End Property

    Public Property objectMustExist() As Boolean
        Get
            objectMustExist = mvarobjectMustExist
        End Get
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarobjectMustExist = Value
            ' True also turns on fileMustExist and memberMustExist; False leaves both as they
            ' were, so they have to be cleared separately.
            If Value Then
                mvarFileMustExist = True
                mvarMemberMustExist = True
            End If
        End Set
    End Property

    Public Property fileMustExist() As Boolean
        Get
            fileMustExist = mvarFileMustExist
        End Get
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarFileMustExist = Value
        End Set
    End Property

    Public Property memberMustExist() As Boolean
        Get
            memberMustExist = mvarMemberMustExist
        End Get
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarMemberMustExist = Value
        End Set
    End Property
    Public Property formatMustExist() As Boolean
        Get
            formatMustExist = mvarFormatMustExist
        End Get
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarFormatMustExist = Value
        End Set
    End Property

    Public Property msgInvalidFormat() As String
        Get
            msgInvalidFormat = mvarMsgInvalidFormat
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarMsgInvalidFormat = Value
        End Set
    End Property
    Public Property NameLabel() As String
        Get
            NameLabel = mvarNameLabel
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarNameLabel = Value
        End Set
    End Property

    Public Property flags() As dlgFlags
        Get
            flags = mvarflags
        End Get
        Set(ByVal Value As dlgFlags)
            Call clearObject()
            mvarflags = Value
        End Set
    End Property

    ''' <summary>
    ''' Written from the dialog side; after the form closes, ShowSave and ShowOpen read the field
    ''' only when CancelError is set. clearObject does not reset it.
    ''' </summary>
    Friend WriteOnly Property Cancelled() As Boolean
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarCancelled = Value
        End Set
    End Property

    Public Property objFormat() As String
        Get
            objFormat = mvarobjFormat
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjFormat = Value
        End Set
    End Property
    Public Property objMember() As String
        Get
            objMember = mvarobjMember
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjMember = Value
        End Set
    End Property
    Public Property objName() As String
        Get
            objName = mvarobjName
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjName = Value
        End Set
    End Property
    Public Property objDatabase() As String
        Get
            ' When lenb reports the stored value as empty, the getter defaults it to "*SEQUEL" and
            ' keeps that default in the field.
            If lenb(mvarobjDatabase) = 0 Then mvarobjDatabase = "*SEQUEL"
            objDatabase = mvarobjDatabase
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            ' Assigning a different database drops the saved library, so loadSavedData will not
            ' restore a listing that came from the previous database; assigning the same value
            ' keeps it.
            If (mvarobjDatabase <> Value) Then savedLib = ""
            mvarobjDatabase = Value
        End Set
    End Property
    Public Property objSyntax() As String
        Get
            objSyntax = mvarobjSyntax
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjSyntax = Value
        End Set
    End Property

    Public Property objLibrary() As String
        Get
            objLibrary = mvarobjLibrary
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjLibrary = Value
        End Set
    End Property
    Public Property objSystem() As String
        Get
            objSystem = mvarobjSystem
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            ' Unlike objDatabase, any assignment clears the saved library, even one that repeats
            ' the current system.
            savedLib = ""
            mvarobjSystem = Value
        End Set
    End Property

    Public Property DialogTitle() As String
        Get
            DialogTitle = mvarDialogTitle
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarDialogTitle = Value
        End Set
    End Property
    Public Property OKbuttonText() As String
        Get
            OKbuttonText = mvarOKbuttonText
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarOKbuttonText = Value
        End Set
    End Property
    Public Property Options() As String
        Get
            Options = mvarOptions
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarOptions = Value
        End Set
    End Property

    Public Property OptionSelected() As Short
        Get
            OptionSelected = mvarOptionSelected
        End Get
        Set(ByVal Value As Short)
            Call clearObject()
            mvarOptionSelected = Value
        End Set
    End Property

    Public Property CancelError() As Boolean
        Get
            CancelError = mvarCancelError
        End Get
        Set(ByVal Value As Boolean)
            Call clearObject()
            mvarCancelError = Value
        End Set
    End Property
    Public Property objSubtype() As String
        Get
            objSubtype = mvarobjSubType
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjSubType = Value
        End Set
    End Property

    Public Property objType() As String
        Get
            objType = mvarobjType
        End Get
        Set(ByVal Value As String)
            Call clearObject()
            mvarobjType = Value
        End Set
    End Property

    Friend Property dlgConnection() As SEQUELconnection
        Get
            dlgConnection = mvarConnection
        End Get
        Set(ByVal Value As SEQUELconnection)
            ' The saved library is dropped only when a previous connection exists and its
            ' SystemName differs from the new one; the first assignment never drops it.
            If mvarConnection IsNot Nothing Then If mvarConnection.SystemName <> Value.SystemName Then savedLib = ""
            mvarConnection = Value
        End Set
    End Property

    Public Sub clearSavedObjectLibrary()
        savedLib = ""
    End Sub

    ''' <summary>
    ''' Shows the dialog modally in save mode, owned by the COM window when a nonzero handle is
    ''' given. If CancelError is set and the user cancelled, it cleans up and raises error 9999 to
    ''' the caller. Otherwise it returns normally, and the chosen values are left in this object's
    ''' properties.
    ''' </summary>
    Sub ShowSave(Optional ByVal COMFormHwnd As Integer = 0)
        frm = New frmDialog
        With frm
            .tmpDialog = Me
            .dlgMode = enum_dspMode.dlgSave

            ' Descriptions may be 128 characters only when the connection uses extended text and
            ' the caller has not asked for the small limit; in every other case the limit is 50.
            If mvarConnection.UseExtendedText And Not mvarUseSmallTextLimit Then
                frm.txtDescription.MaxLength = 128
            Else
                frm.txtDescription.MaxLength = 50
            End If

            ' StrComp with CompareMethod.Text ignores case, so "*usrspc" matches too. When the
            ' connection's DftChgDft is off, the library is forced to DftViewCrtLib and every
            ' control that could change it is disabled and hidden.
            If StrComp(mvarobjType, "*USRSPC", CompareMethod.Text) = 0 Then
                If Not mvarConnection.DftChgDft Then
                    mvarobjLibrary = mvarConnection.DftViewCrtLib
                    .icboSaveIn.Enabled = False
                    .txtSaveIn.Enabled = False
                    .cmdUpLevel.Enabled = False
                    .cmdUpLevel.Visible = False
                End If
            End If
            ' When the form did not load, the method only logs a message, raises no error and
            ' falls through to the normal cleanup.
            If .formLoaded Then
                .parseFlags()
                .HelpProvider1.SetHelpKeyword(frm, CStr(mvarHelpContextID))
                If COMFormHwnd = 0 Then
                    .ShowDialog()
                Else
                    .ShowDialog(New WindowWrapper(COMFormHwnd))
                End If
                ' Err.Raise leaves the method at once, so the form disposal, the clearFlag reset
                ' and the caption repaint from the normal exit are repeated here before raising.
                If mvarCancelError Then
                    If mvarCancelled Then
                        clearFlag = True
                        If COMFormHwnd <> 0 Then
                            ' WM_NCACTIVATE with a nonzero wParam redraws the calling COM window's
                            ' frame as active after the modal dialog closes.
                            SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
                        End If
                        .Dispose()
                        Err.Raise(9999)
                    End If
                End If
            Else
                VPConnector.DebugPrint("Couldn't show save object dialog", True)
            End If
        End With
        frm.Dispose()
        frm = Nothing
        clearFlag = True
        If COMFormHwnd <> 0 Then
            SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Works like ShowSave but in open mode, without the *USRSPC library lock. It also copies the
    ''' file name box into selectedFileName once the dialog closes.
    ''' </summary>
    Sub ShowOpen(Optional ByVal COMFormHwnd As Integer = 0)
        frm = New frmDialog
        With frm
            .tmpDialog = Me
            .dlgMode = enum_dspMode.dlgOpen
            If mvarConnection.UseExtendedText And Not mvarUseSmallTextLimit Then
                frm.txtDescription.MaxLength = 128
            Else
                frm.txtDescription.MaxLength = 50
            End If
            If .formLoaded Then
                .parseFlags()
                .HelpProvider1.SetHelpKeyword(frm, CStr(mvarHelpContextID))
                If COMFormHwnd = 0 Then
                    .ShowDialog()
                Else
                    .ShowDialog(New WindowWrapper(COMFormHwnd))
                End If
                Call frm.BringToFront()
                ' Read before the cancel check, so selectedFileName is set even when the call goes
                ' on to raise the cancel error.
                selectedFileName = frm.txtFileName.Text
                If mvarCancelError Then
                    If mvarCancelled Then
                        clearFlag = True
                        If COMFormHwnd <> 0 Then
                            SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
                        End If
                        .Dispose()
                        ' Same error number as ShowSave's cancel, but this one also carries a
                        ' source and a message for the caller to read.
                        Err.Raise(9999, "SEQUELdialog", "Dialog cancelled, no SEQUEL object selected.")
                    End If
                End If
            Else
                VPConnector.DebugPrint("SEQUELdialog_ShowOpen error: Couldn't show open object dialog", True)
            End If
        End With
        frm.Dispose()
        frm = Nothing
        clearFlag = True
        If COMFormHwnd <> 0 Then
            SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If
    End Sub
    ''' <summary>
    ''' Runs once from the constructor: it calls GetMetricsInfo and then writes a debug line.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        GetMetricsInfo()
        VPConnector.DebugPrint("initialize SEQUELdialog", True)
    End Sub
    Public Sub New()
        MyBase.New()
        ' A handle of 0 means no COM owner window.
        mvarCallingCOMFormHwnd = 0
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Does nothing unless a show has finished since the last reset. It sets each setting to its
    ''' type's default (empty, False or 0), but leaves objDatabase, objSyntax, the connection,
    ''' HelpContextID, CallingCOMFormHwnd, Cancelled and the saved snapshot untouched.
    ''' </summary>
    Private Sub clearObject()

        If clearFlag Then
            mvarobjType = Nothing
            mvarobjSubType = Nothing
            mvarCancelError = Nothing
            mvarDialogTitle = Nothing
            mvarOKbuttonText = Nothing
            mvarOptions = Nothing
            mvarOptionSelected = Nothing
            mvarobjLibrary = Nothing
            mvarobjSystem = Nothing
            mvarobjName = Nothing
            mvarobjMember = Nothing
            mvarobjFormat = Nothing
            mvarflags = Nothing
            mvarNameLabel = Nothing
            mvarobjectMustExist = Nothing
            mvarFileMustExist = Nothing
            mvarMemberMustExist = Nothing
            mvarFormatMustExist = Nothing
            mvarCallingFormHwnd = 0
            mvarobjDescription = Nothing
            mvarobjPublicAuthority = Nothing
            mvarMsgInvalidFormat = Nothing
            mvarUseSmallTextLimit = Nothing
            ' Assigning 0 to a Boolean gives False under Option Strict Off, which disarms the
            ' reset until the next show.
            clearFlag = 0

        End If
    End Sub

    ''' <summary>
    ''' This setter does not call clearObject, so if it is the first property set after a show, the
    ''' next setter that does reset will wipe it; set it after at least one other property.
    ''' </summary>
    Public Property UseSmallTextLimit As Boolean
        Get
            Return mvarUseSmallTextLimit
        End Get
        Set(ByVal Value As Boolean)

            mvarUseSmallTextLimit = Value

        End Set
    End Property

    ''' <summary>
    ''' Records or discards the current listing of the open form. A False argument discards it. A
    ''' save-in library text that contains "*" or a combo selection at index 0 also discards the
    ''' listing, though the "*" case still records the object type. Otherwise every list row is
    ''' copied, along with the physical checkbox and any file name pattern. Any runtime error falls
    ''' to L0 and discards the snapshot.
    ''' </summary>
    Friend Sub saveFormData(ByRef saveData As Boolean)
        On Error GoTo L0
        ' Under Option Strict Off the Boolean is compared with 0, so False takes this branch.
        If saveData = 0 Then
            savedLib = ""
            ReDim savedData(0)
            Exit Sub
        End If
        savedLib = frm.txtSaveIn.Text
        If InStr(savedLib, "*") > 0 Then
            savedLib = ""
            ReDim savedData(0)
            savedType = mvarobjType
            Exit Sub
        End If
        If Not (frm.icboSaveIn.SelectedItem Is Nothing) Then
            If frm.icboSaveIn.SelectedIndex = 0 Then
                savedLib = ""
                ReDim savedData(0)
                Exit Sub
            End If
        End If
        Dim itm As ListViewItem
        Dim i, a As Integer
        a = frm.lvwSaveIn.Items.Count
        ' With 3 rows, savedData gets indices 0 to 3; rows fill 0 to 2 and index 3 stays empty.
        ReDim savedData(a)
        ' The file name is kept only when it contains "*", so a pattern such as a generic filter
        ' is restored, but a single chosen name is not.
        If InStr(frm.txtFileName.Text, "*") > 0 Then
            savedFil = frm.txtFileName.Text
        Else
            savedFil = ""
        End If
        If (frm.chkPhysical.CheckState) Then
            SavedPhy = True
        Else
            SavedPhy = False
        End If
        For i = 0 To (a) - 1
            itm = frm.lvwSaveIn.Items.Item(i)
            savedData(i).objName = itm.Text
            ' Each row is expected to carry at least two subitems (type and text); a row with
            ' fewer raises an error, which is handled at L0.
            savedData(i).objType = itm.SubItems.Item(1).Text
            savedData(i).objText = itm.SubItems.Item(2).Text
            savedData(i).objIcon = itm.ImageIndex
        Next i

        savedType = mvarobjType
        Exit Sub
' Every failure ends here and leaves no snapshot to restore.
L0:
        savedLib = ""
        ReDim savedData(0)
    End Sub
    ''' <summary>
    ''' Returns the library recorded by saveFormData, or an empty string when nothing has been saved
    ''' or the snapshot was dropped.
    ''' </summary>
    Friend Function getSavedLibrary() As String
        getSavedLibrary = savedLib
    End Function
    ''' <summary>
    ''' Returns the object type in force at the last recording, which lets the form compare it with
    ''' the current type.
    ''' </summary>
    Friend Function getSavedObjectType() As String
        getSavedObjectType = savedType
    End Function
    ''' <summary>
    ''' Refills the form from the snapshot and returns True only when a saved library exists. The
    ''' file name pattern and the physical checkbox are applied even when it returns False, so a
    ''' False result still changes those two controls.
    ''' </summary>
    Friend Function loadSavedData() As Boolean
        If lenb(savedLib) = 0 Then
            loadSavedData = False
        Else
            loadSavedData = True
            Dim itm As ListViewItem
            Dim i, a As Integer
            a = UBound(savedData)

            frm.txtSaveIn.Text = savedLib

            ' Matches the extra slot made by saveFormData: with UBound 3, rows 0 to 2 are added
            ' and the empty slot is skipped.
            For i = 0 To (a) - 1
                itm = frm.lvwSaveIn.Items.Add(savedData(i).objName, savedData(i).objIcon)
                itm.SubItems.Add(savedData(i).objType)
                itm.SubItems.Add(savedData(i).objText)
                ' Restored rows start unselected, so nothing counts as chosen until the user picks
                ' a row.
                itm.Selected = False
            Next i
        End If
        If (lenb(savedFil) > 0) Then
            frm.txtFileName.Text = savedFil
            frm.txtFileName.SelectAll()
        End If
        If (SavedPhy) Then
            frm.chkPhysical.Checked = True
        Else
            frm.chkPhysical.Checked = False
        End If
    End Function
End Class

''' <summary>
''' Wraps a raw window handle as an IWin32Window, so that ShowDialog can take a COM caller's window
''' as the owner of the modal form.
''' </summary>
Public Class WindowWrapper
    Implements System.Windows.Forms.IWin32Window
    Public Sub New(ByVal handle As IntPtr)
        _hwnd = handle
    End Sub
    Public ReadOnly Property Handle() As System.IntPtr Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property
    Private _hwnd As IntPtr
End Class
