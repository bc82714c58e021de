''' <summary>
''' Exposes a COM-visible wrapper for a modal selection dialog whose result is held in LibName,
''' working over a SEQUELconnection. Callers set dlgConnection, flags and LibName, then call
''' ShowSelect, which creates a frmDialogLib, passes it this object as tmpDialog, shows it modally
''' and disposes it. Values move between caller and form through these properties. No error is
''' raised on cancel; cancelFlag is exposed for reading and writing instead.
''' </summary>
<ComClass(SEQUELdialogLIB.ClassId, SEQUELdialogLIB.InterfaceId, SEQUELdialogLIB.EventsId)>
Public Class SEQUELdialogLIB
    Inherits MarshalByRefObject

    Public Const ClassId As String = "db2eaa16-6792-433e-9f3d-6171f60c234d"
    Public Const InterfaceId As String = "f8228036-2cc1-412c-a30e-bb9b7679c3b7"
    Public Const EventsId As String = "44a13a3b-4bab-4b04-84ca-a31ea63b58c4"

    Private frm As frmDialogLib

    ' properties
    Private mvarConnection As SEQUELconnection
    Private mvarLibName As String
    Private mvarCancelFlag As Boolean
    Private mvarFlags As LIBdlgFlags
    ''' <summary>
    ''' Object-typed like its counterpart in the IFS dialog; while unset it is Nothing, which the
    ''' getter's CInt returns as 0.
    ''' </summary>
    Private mvarCallingFormHwnd As Object
    Private mvarCallingCOMFormHwnd As Integer = 0

    Public Enum LIBdlgFlags
        ''' <summary>
        ''' The only flag; its value 8 is the same as IFSdlgCenterDialog.
        ''' </summary>
        LIBdlgCenterDialog = 8
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property dlgConnection() As SEQUELconnection
        Get
            dlgConnection = mvarConnection
        End Get
        Set(ByVal Value As SEQUELconnection)
            mvarConnection = Value
        End Set
    End Property

    Public Property flags() As LIBdlgFlags
        Get
            flags = mvarFlags
        End Get
        Set(ByVal Value As LIBdlgFlags)
            mvarFlags = Value
        End Set
    End Property

    Public Property LibName() As String
        Get
            LibName = mvarLibName
        End Get
        Set(ByVal Value As String)
            mvarLibName = Value
        End Set
    End Property

    Public Property cancelFlag() As Boolean
        Get
            cancelFlag = mvarCancelFlag
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelFlag = Value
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

    Public Sub ShowSelect(Optional ByVal COMFormHwnd As Integer = 0)
        ' Show dialog
        frm = New frmDialogLib
        With frm
            ' initialize dialog properties
            .tmpDialog = Me
            ' tmpDialog is assigned before the argument-less ParseFlags so the form already has
            ' this object.
            .ParseFlags()

            ' Show the dialog.
            If COMFormHwnd = 0 Then
                .ShowDialog()
            Else
                .ShowDialog(New WindowWrapper(CType(COMFormHwnd, IntPtr)))
            End If
        End With
        frm.Dispose()
        frm = Nothing

        ' Unlike the IFS ShowSelect, this WM_NCACTIVATE repaint of the owner is sent after every
        ' close whenever a COM handle was given, not only on cancel.
        If COMFormHwnd <> 0 Then
            CyvoTec.SendMessage(COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If
    End Sub

End Class
