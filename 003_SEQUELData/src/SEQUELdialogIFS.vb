''' <summary>
''' Exposes a COM-visible options object for a modal file save/select dialog that works over a
''' SEQUELconnection. Callers set the title, filter, flags, paths and connection, then call ShowSave
''' or ShowSelect. Each Show method records the mode, creates a fresh frmdialogIFS, passes this
''' object to it as tmpDialog, and shows it modally, owned by a COM window when a handle is passed.
''' Because the form holds this object, the same properties carry values both ways between caller
''' and form. The assembly-only Cancelled setter records a cancel, and with CancelError on a cancel
''' reaches the caller as error 9999.
''' </summary>
<ComClass(SEQUELdialogIFS.ClassId, SEQUELdialogIFS.InterfaceId, SEQUELdialogIFS.EventsId)>
Public Class SEQUELdialogIFS
    Inherits MarshalByRefObject

    ''' <summary>
    ''' COM registration GUIDs for the class, its default interface and its event interface, used by
    ''' the ComClass attribute; changing them breaks registrations that existing COM clients rely
    ''' on.
    ''' </summary>
    Public Const ClassId As String = "24af6865-20a9-436a-92a4-4b0aed7b034d"
    Public Const InterfaceId As String = "75a955fe-c364-438a-867b-70f60a9c5192"
    Public Const EventsId As String = "b328d3b7-8075-4d4b-9484-4043cf8c5a56"

    ''' <summary>
    ''' Holds a form only while a Show method runs: each call creates a new form, and every exit
    ''' path (normal return, exception or cancel error) disposes it and clears this field.
    ''' </summary>
    Private frm As frmdialogIFS

    ' properties
    Private mvarCancelled As Boolean
    ''' <summary>
    ''' When True, a cancelled dialog makes ShowSave and ShowSelect raise error 9999 instead of
    ''' returning normally.
    ''' </summary>
    Private mvarCancelError As Boolean
    Private mvarDefaultExt As String
    Private mvarDialogTitle As String
    ''' <summary>
    ''' These defaults match what ResetDialog restores, so a new object and a reset one show the
    ''' same button text and filter label.
    ''' </summary>
    Private mvarOKbuttonText As String = "Select"
    Private mvarFilterLabelText As String = "Save as type:"
    Private mvarFileName As String
    Private mvarFilePath As String
    Private mvarFilter As String
    Private mvarFilterIndex As Integer
    Private mvarFlags As IFSdlgFlags
    ''' <summary>
    ''' Stored as Long but set only through the Integer property, so the CInt in the getter cannot
    ''' overflow.
    ''' </summary>
    Private mvarHelpContextID As Long
    ''' <summary>
    ''' Declared as Object, so it holds a boxed Integer; until it is assigned it is Nothing, and the
    ''' getter's CInt turns that into 0.
    ''' </summary>
    Private mvarCallingFormHwnd As Object
    Private mvarCallingCOMFormHwnd As Integer = 0
    Private mvarConnection As SEQUELconnection
    Private mvarRepositoryOnly As Boolean = False
    ''' <summary>
    ''' Starts as SEQUELREPO, but ResetDialog sets it to an empty string, so a reset object does not
    ''' return to this default.
    ''' </summary>
    Private mvarRepositoryLibrary As String = "SEQUELREPO"
    Private mvarFileDescription As String
    ''' <summary>
    ''' Changed by ShowSave and ShowSelect (from their optional argument, which defaults to True)
    ''' and by ResetDialog (to False); the form can read it through the Friend ShowAllFiles
    ''' property.
    ''' </summary>
    Private mvarShowAllFiles As Boolean = True
    ''' <summary>
    ''' ShowSave sets this to dlgSave and ShowSelect sets it to dlgOpen before the form is created,
    ''' so a value set through Mode lasts only until the next Show call.
    ''' </summary>
    Private mvarMode As SEQUELdialog.enum_dspMode = SEQUELdialog.enum_dspMode.dlgOpen
    Private mvarobjPublicAuthority As String

    ''' <summary>
    ''' Each value is a distinct power of two, so flags can be combined with Or; for example
    ''' FileMustExist Or CenterDialog gives 1 + 8 = 9.
    ''' </summary>
    Public Enum IFSdlgFlags
        IFSdlgFileMustExist = 1
        IFSdlgWarnIfExists = 2
        IFSdlgHelpButton = 4
        IFSdlgCenterDialog = 8
        IFSdlgMultiSelect = 16
        IFSdlgShowPubAuthority = 32
    End Enum

    Public Property Mode() As SEQUELdialog.enum_dspMode
        Get
            Mode = mvarMode
        End Get
        Set(ByVal Value As SEQUELdialog.enum_dspMode)
            mvarMode = Value
        End Set
    End Property

    Friend ReadOnly Property ShowAllFiles() As Boolean
        Get
            ShowAllFiles = mvarShowAllFiles
        End Get
    End Property

    Public Property HelpContextID() As Integer
        Get
            HelpContextID = CInt(mvarHelpContextID)
        End Get
        Set(ByVal Value As Integer)
            mvarHelpContextID = Value
        End Set
    End Property

    Public Property CallingFormHwnd() As Integer
        Get
            CallingFormHwnd = CInt(mvarCallingFormHwnd)
        End Get
        Set(ByVal Value As Integer)
            mvarCallingFormHwnd = Value
        End Set
    End Property

    Public Property CallingCOMFormHwnd() As Integer
        Get
            CallingCOMFormHwnd = mvarCallingCOMFormHwnd
        End Get
        Set(ByVal Value As Integer)
            mvarCallingCOMFormHwnd = Value
        End Set
    End Property

    Public Property flags() As IFSdlgFlags
        Get
            flags = mvarFlags
        End Get
        Set(ByVal Value As IFSdlgFlags)
            mvarFlags = Value
        End Set
    End Property

    Public Property FilterIndex() As Integer
        Get
            FilterIndex = mvarFilterIndex
        End Get
        Set(ByVal Value As Integer)
            mvarFilterIndex = Value
        End Set
    End Property

    Public Property filter() As String
        Get
            filter = mvarFilter
        End Get
        Set(ByVal Value As String)
            mvarFilter = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            FileName = mvarFileName
        End Get
        Set(ByVal Value As String)
            mvarFileName = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            FilePath = mvarFilePath
        End Get
        Set(ByVal Value As String)
            mvarFilePath = Value
        End Set
    End Property

    Public Property FileDescription() As String
        Get
            FileDescription = mvarFileDescription
        End Get
        Set(ByVal Value As String)
            mvarFileDescription = Value
        End Set
    End Property

    Public Property objPublicAuthority() As String
        Get
            objPublicAuthority = mvarobjPublicAuthority
        End Get
        Set(ByVal Value As String)
            mvarobjPublicAuthority = Value
        End Set
    End Property

    Public Property RepositoryLibrary() As String
        Get
            RepositoryLibrary = mvarRepositoryLibrary
        End Get
        Set(ByVal Value As String)
            mvarRepositoryLibrary = Value
        End Set
    End Property

    Public Property DefaultExt() As String
        Get
            DefaultExt = mvarDefaultExt
        End Get
        Set(ByVal Value As String)
            mvarDefaultExt = Value
        End Set
    End Property

    ''' <summary>
    ''' Friend and write-only, so code outside the assembly can neither read nor set the cancel
    ''' state; it sees a cancel only through the error raised when CancelError is on.
    ''' </summary>
    Friend WriteOnly Property Cancelled() As Boolean
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property

    Public Property DialogTitle() As String
        Get
            DialogTitle = mvarDialogTitle
        End Get
        Set(ByVal Value As String)
            mvarDialogTitle = Value
        End Set
    End Property

    Public Property OKbuttonText() As String
        Get
            OKbuttonText = mvarOKbuttonText
        End Get
        Set(ByVal Value As String)
            mvarOKbuttonText = Value
        End Set
    End Property

    Public Property FilterLabelText() As String
        Get
            FilterLabelText = mvarFilterLabelText
        End Get
        Set(ByVal Value As String)
            mvarFilterLabelText = Value
        End Set
    End Property

    Public Property CancelError() As Boolean
        Get
            CancelError = mvarCancelError
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelError = Value
        End Set
    End Property

    Public Property dlgConnection() As SEQUELconnection
        Get
            dlgConnection = mvarConnection
        End Get
        Set(ByVal Value As SEQUELconnection)
            mvarConnection = Value
        End Set
    End Property

    Public Property RepositoryOnly() As Boolean
        Get
            RepositoryOnly = mvarRepositoryOnly
        End Get
        Set(ByVal Value As Boolean)
            mvarRepositoryOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the dialog in save mode and returns once the user closes it. An exception while
    ''' showing is logged and rethrown, and a cancel with CancelError set raises error 9999.
    ''' </summary>
    Public Sub ShowSave(Optional ByVal COMFormHwnd As Integer = 0, Optional ByVal ShowAllFiles As Boolean = True)
        mvarShowAllFiles = ShowAllFiles
        mvarMode = SEQUELdialog.enum_dspMode.dlgSave

        ' Show dialog
        frm = New frmdialogIFS
        With frm
            ' initialize dialog properties
            .tmpDialog = Me
            ' ParseFlags takes no arguments, so tmpDialog is assigned first to give the form this
            ' object before the flags are applied.
            .ParseFlags()
            ' The numeric help context ID is turned into a string keyword for the form's
            ' HelpProvider; after ResetDialog it is the keyword "0".
            .HelpProvider1.SetHelpKeyword(frm, CStr(mvarHelpContextID))
            ' In host connection mode the add-folder button is hidden; only save mode has this
            ' step.
            If VPConnector.Connections.Mode = SEQUELconnections.enum_mode.host Then .buttonAddNewFolder.Visible = False

            ' Show the dialog.
            Try
                ' A handle of 0 means there is no COM owner, so the dialog is shown with no
                ' explicit owner; otherwise the raw handle is wrapped so the COM window owns the
                ' modal dialog.
                If COMFormHwnd = 0 Then
                    .ShowDialog()
                Else
                    .ShowDialog(New WindowWrapper(CType(COMFormHwnd, IntPtr)))
                End If
            Catch ex As Exception
                ' Errors while showing are logged and then passed on to the caller.
                DebugPrint("Error in ShowSave. " & vbCrLf & ex.Message, True)
                ' The form is disposed here because Throw leaves the method before the cleanup
                ' after End With can run; Throw with no argument rethrows the same exception.
                .Dispose()
                frm = Nothing
                Throw
            End Try

            If mvarCancelError Then
                ' The error is raised only when both CancelError and Cancelled are set; with
                ' CancelError off, a cancel returns normally.
                If mvarCancelled Then
                    ' cancel selected
                    .Dispose()
                    frm = Nothing
                    ' The form is disposed and the reference cleared first because Err.Raise leaves
                    ' the method and the lines after End With never run.
                    Err.Raise(9999)
                End If
            End If
        End With
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same steps as ShowSave, but in open mode, with no host-mode button change, with
    ''' a repaint of the owner on cancel, and with a source and description on the cancel error.
    ''' </summary>
    Public Sub ShowSelect(Optional ByVal COMFormHwnd As Integer = 0, Optional ByVal ShowAllFiles As Boolean = True)
        mvarShowAllFiles = ShowAllFiles
        mvarMode = SEQUELdialog.enum_dspMode.dlgOpen

        ' Show dialog
        frm = New frmdialogIFS
        With frm
            ' initialize dialog properties
            .tmpDialog = Me
            .ParseFlags()
            .HelpProvider1.SetHelpKeyword(frm, CStr(mvarHelpContextID))

            ' Show the dialog.
            Try
                If COMFormHwnd = 0 Then
                    .ShowDialog()
                Else
                    .ShowDialog(New WindowWrapper(CType(COMFormHwnd, IntPtr)))
                End If
                frm.BringToFront()
            Catch ex As Exception
                DebugPrint("Error in ShowSelect. " & vbCrLf & ex.Message, True)
                .Dispose()
                frm = Nothing
                Throw
            End Try

            If mvarCancelError Then
                If mvarCancelled Then
                    ' cancel selected
                    .Dispose()
                    frm = Nothing
                    ' WM_NCACTIVATE with a nonzero wParam (-1) asks the calling COM window to draw
                    ' its title bar as active again; it is sent only when a handle was given and
                    ' only on this cancel path.
                    If COMFormHwnd <> 0 Then
                        CyvoTec.SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
                    End If
                    ' The number 9999 matches ShowSave, so callers can handle a cancel from either
                    ' method the same way.
                    Err.Raise(9999, "SEQUELdialogIFS", "Dialog cancelled, no SEQUEL object selected.")
                End If
            End If
        End With
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Runs from the constructor, so the metrics are gathered and the creation is logged before any
    ''' property is used.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        GetMetricsInfo()
        DebugPrint("initialize SEQUELdialogIFS", True)
    End Sub

    Public Sub New()
        MyBase.New()

        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Restores most options so one object can be reused: flags become CenterDialog alone, the
    ''' title becomes "IFS Dialog", and the text fields are emptied. Filter, FilePath, Mode,
    ''' dlgConnection and the cancel state keep their current values.
    ''' </summary>
    Public Sub ResetDialog()
        ' Set to False here even though the field starts as True; the next Show call overwrites it
        ' from its ShowAllFiles argument.
        mvarShowAllFiles = False
        HelpContextID = 0
        CallingCOMFormHwnd = 0
        CallingFormHwnd = 0
        flags = IFSdlgFlags.IFSdlgCenterDialog
        FilterIndex = 0
        FileName = ""
        FileDescription = ""
        objPublicAuthority = ""
        RepositoryLibrary = ""
        DefaultExt = ""
        DialogTitle = "IFS Dialog"
        OKbuttonText = "Select"
        FilterLabelText = "Save as type:"
        RepositoryOnly = False
    End Sub

End Class
