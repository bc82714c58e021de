''' <summary>
''' Wraps frmNewFolder in a modal dialog whose flags distinguish the new-folder and rename cases for
''' a repository folder path over a SEQUELconnection. ShowForm copies the connection, FolderPath,
''' flags and selectedFolder onto a new form, clears Cancelled, and shows it with no owner window.
''' After it closes, Cancelled reflects the form's cancelPrompt, and newFolder is taken from the
''' form only when there was no cancel. No error is raised on cancel; callers check Cancelled
''' instead.
''' </summary>
Public Class SEQUELnewRepoFolder
    Private frm As frmNewFolder
    ' properties
    Private mvarCancelled As Boolean = False
    Private mvarCancelError As Boolean

    ' private variables
    Private mvarFolderPath As String
    Private mvarNewFolder As String
    Private mvarSelectedFolder As String
    Private mvarHelpContextID As Long
    Private mvarConnection As SEQUELconnection
    Private mvarFlags As newRepoFldlgFlags  ' flags or'd together

    ''' <summary>
    ''' 1 and 2 are separate bits, so the two flags can be combined with Or into 3, as the field's
    ''' comment allows.
    ''' </summary>
    Public Enum newRepoFldlgFlags
        dlgFlag_NewFolder = 1
        dlgFlag_RenameFolder = 2
    End Enum

    Public Property HelpContextID() As Integer
        Get
            HelpContextID = CInt(mvarHelpContextID)
        End Get
        Set(ByVal Value As Integer)
            mvarHelpContextID = Value
        End Set
    End Property

    Public Property FolderPath() As String
        Get
            FolderPath = mvarFolderPath
        End Get
        Set(ByVal Value As String)
            mvarFolderPath = Value
        End Set
    End Property

    Public Property newFolder() As String
        Get
            newFolder = mvarNewFolder
        End Get
        Set(ByVal Value As String)
            mvarNewFolder = Value
        End Set
    End Property
    Public Property selectedFolder() As String
        Get
            selectedFolder = mvarSelectedFolder
        End Get
        Set(ByVal Value As String)
            mvarSelectedFolder = Value
        End Set
    End Property

    Public Property Cancelled() As Boolean
        Get
            Cancelled = mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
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

    Public Property flags() As newRepoFldlgFlags
        Get
            flags = mvarFlags
        End Get
        Set(ByVal Value As newRepoFldlgFlags)
            mvarFlags = Value
        End Set
    End Property

    Public Sub ShowForm(Optional ByVal COMFormHwnd As Integer = 0, Optional ByVal ShowAllFiles As Boolean = True)
        ' Show dialog
        frm = New frmNewFolder
        With frm

            ' initialize dialog properties
            .tmpDialog = Me
            .tmpConnection = dlgConnection
            .repoFolderPath = FolderPath

            .dlgFlags = mvarFlags
            .selFolder = selectedFolder

            ' Show the dialog.
            Cancelled = False
            .ShowDialog()

            ' On cancel newFolder is left as it was, so it keeps any value from before this call,
            ' for example from an earlier successful ShowForm.
            If .cancelPrompt Then
                ' cancel selected
                Cancelled = True
            Else
                newFolder = .newFolder
            End If
        End With
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Called only from the constructor, to log that an instance was created.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        DebugPrint("initialize SEQUELnewRepoFolder", True)
    End Sub

    Public Sub New()
        MyBase.New()

        Class_Initialize_Renamed()
    End Sub

End Class
