' An about dialog that shows the program version, copies the version and description to the
' clipboard, and launches the Windows System Information tool. StartSysInfo looks for the tool's
' path under two HKLM registry keys in turn, runs it only if the file exists, and shows one status
' message for any other outcome. The Activated handler fits the description box above the version
' label, or collapses it when there is no description.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Friend Class frmAbout
    Inherits System.Windows.Forms.Form
    Dim initialFormHeight As Integer
    Const gREGKEYSYSINFOLOC As String = "SOFTWARE\Microsoft\Shared Tools Location"
    Const gREGVALSYSINFOLOC As String = "MSINFO"
    Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Const gREGVALSYSINFO As String = "PATH"

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        lblVersion.Text = "Version: " & CurrentVersion
        initialFormHeight = Me.Height
    End Sub

    Private Sub cmdSysInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSysInfo.Click
        StartSysInfo()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
    Private Sub frmAbout_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If txtDescription.Text <> "" Then
            txtDescription.Visible = True
            ' Height is the label's Top minus 15, so a label at Top 200 gives a box 185 high.
            txtDescription.Height = lblVersion.Top - 15
        Else
            ' With no text the box is collapsed to zero height, and its Visible setting is left as
            ' it was.
            txtDescription.Height = 0
        End If
    End Sub

    Public Sub StartSysInfo()
        ' Purpose: This function finds and runs the System Information program
        '----------------------------------------------------------------------
        Dim rk As RegistryKey = Nothing
        Dim sysInfoPath As String = ""
        Try
            ' Try To Get System Info Program Path Name From First Registry Key...
            rk = Registry.LocalMachine.OpenSubKey(gREGKEYSYSINFO, False)
            ' Try To Get System Info Program Path Only From Second Registry Key...
            If rk IsNot Nothing Then
                ' This key's value holds the full executable path, so it is used as is.
                sysInfoPath = CStr(rk.GetValue(gREGVALSYSINFO))
            Else
                ' Only tried when the first key is absent; its value holds a folder, so the
                ' executable name is appended below.
                rk = Registry.LocalMachine.OpenSubKey(gREGKEYSYSINFOLOC, False)
                If rk IsNot Nothing Then
                    sysInfoPath = CStr(rk.GetValue(gREGVALSYSINFOLOC))
                    sysInfoPath &= "\MSINFO32.EXE"
                End If
            End If
            ' Validate Existance Of Known 32 Bit File Version
            If My.Computer.FileSystem.FileExists(sysInfoPath) Then
                Shell(sysInfoPath, AppWinStyle.NormalFocus)
                ' Error - File Can Not Be Found
            Else
                safeMsgBox("System Information Is Unavailable At This Time", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            End If
        Catch
            ' Exceptions from the registry reads or from Shell get the same message as a missing
            ' file.
            safeMsgBox("System Information Is Unavailable At This Time", MsgBoxStyle.OkOnly, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
        Finally
            ' Closes whichever key was opened last, including on the error path.
            If rk IsNot Nothing Then rk.Close()
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("www.examplecorp.example/viewpoint")
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        'P_LANGUAGE_CHECK_ON (No text in following line error msg)
        Try
            My.Computer.Clipboard.Clear()
            ' lblVersion.Text already begins with "Version: ", so the clipboard gets "ViewPoint
            ' Version: ..." with the description on the next line.
            My.Computer.Clipboard.SetText("ViewPoint " & lblVersion.Text & vbCrLf & txtDescription.Text)
        Catch ex As Exception
            ' Clipboard errors are only logged, so the user sees no error message.
            DebugPrint("frmAbout_Copy error: " & ex.ToString)
        End Try
        'P_LANGUAGE_CHECK_OFF
    End Sub

    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged

    End Sub
End Class
