' Shows a wait state while a SEQUEL object's request writes results to a PC file, then reports the
' outcome and closes itself. loadForm must be called after tmpObject is assigned: it saves the
' connection's COMFormHwnd and a start time and shows the wait cursor. When tmpObject raises
' RequestComplete, the handler restores that handle and reports success (with a record count read
' from the job log), a warning or an error. It then clears the file name, removes the object from
' the connection's collection and closes the form.
Option Strict Off
Option Explicit On

Imports SEQUEL.Data
Imports System.Text.RegularExpressions

Friend Class frmPCsave
	Inherits System.Windows.Forms.Form
	
    Public WithEvents tmpObject As SEQUELobject
	''' <summary>
	''' Seconds since midnight from Timer, taken in loadForm and subtracted in the completion
	''' handler to get the run time.
	''' </summary>
	Public objectStartTime As Single
    ''' <summary>
    ''' Saved in loadForm so the completion handler can write it back to the connection.
    ''' </summary>
    Private COMFormHwnd As Integer

    Private Sub frmPCsave_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim functionName As String = "frmPCsave_Load"
        Call DebugPrint(functionName)

        If startupFormLoaded Then
            frmStart.Close()
        End If

    End Sub

    ''' <summary>
    ''' Calls to Close inside this form resolve here, so closing after a request also closes
    ''' frmStart when the startup form is loaded.
    ''' </summary>
    Private Overloads Sub Close()
        Dim functionName As String = "frmPCsave - overloaded sub close"
        Call DebugPrint(functionName)
        MyBase.Close()

        If startupFormLoaded Then
            frmStart.Close()
        End If
    End Sub

    Public Sub loadForm()
        Dim functionName As String = "frmPCsave_LoadForm"
        Call DebugPrint(functionName)

        ' Needs tmpObject already set, since it is read through without a check.
        COMFormHwnd = tmpObject.SEQUELconnection.SEQUELconnections.COMFormHwnd
        objectStartTime = CSng(Microsoft.VisualBasic.Timer)

        Call CursorWait()

    End Sub

    Private Sub frmPCsave_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim functionName As String = "frmPCsave_FormClosed"
        Call DebugPrint(functionName)

        Call CursorReset(False)

    End Sub

    Private Sub tmpObject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef returnData As String, ByRef EventTarget As Integer) Handles tmpObject.RequestComplete
        Dim functionName As String = "frmPCsave - tmpObject_RequestComplete event received"
        Call DebugPrint(functionName)
        runningGALRINOR = False

        Call ShowProcessing(False, 0, 0)
        Call CursorReset(True)

        tmpObject.SEQUELconnection.SEQUELconnections.COMFormHwnd = COMFormHwnd

        Try

            Select Case ReturnCode
                Case SEQUEL.Data.RequestReturnCodes.Normal, SEQUEL.Data.RequestReturnCodes.MaxRecordsReached, SEQUEL.Data.RequestReturnCodes.EndOfFile
                    ' Run time is rounded whole seconds, e.g. start 100.5 and finish 163.2 give
                    ' CInt(62.7) = 63.
                    tmpObject.ObjectRunTime_Finish = CInt(Microsoft.VisualBasic.Timer - objectStartTime)
                    Dim msg As String = String.Format("{0} results written to {1}{2}", Trim(tmpObject.ObjectName), vbNewLine, tmpObject.PCFileName)
                    ' The record count is optional: any exception reading the job log leaves the
                    ' message without it.
                    Try
                        Dim numberOfRecords As String = GetNumberOfRecords()
                        If numberOfRecords.Length > 0 Then
                            msg += String.Format("{0}{1} records transferred to PC", vbNewLine, numberOfRecords)
                        End If
                    Catch ex As Exception
                    End Try
                    Call DebugPrint(msg)
                    Call safeMsgBox(msg, MsgBoxStyle.Information, My.Application.Info.Title, Nothing, Nothing, Enum_msgType.StatusMsg)

                Case SEQUEL.Data.RequestReturnCodes.NoRecordsAvailable
                    ' Only this case sets ExitCode.
                    ExitCode = ExitCodeEnum.NoRecords
                    Call safeMsgBox("No Records Available...", MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.WarningMsg)

                Case SEQUEL.Data.RequestReturnCodes.MissingVariableValue
                    Call DebugPrint("frmPCsave_tmpObject_RequestComplete error: MissingVariableValue")

                Case Else

                        ' If "skipped" appears from character 22 onward, the first 21 characters
                        ' are kept and the results-written text with object name and file is
                        ' spliced in before the rest.
                        If InStr(22, returnData, "skipped", CompareMethod.Text) Then
                            returnData = Microsoft.VisualBasic.Left(returnData, 21) & Trim(tmpObject.ObjectName) & " results written to " & vbCrLf & tmpObject.PCFileName & vbCrLf & Mid(returnData, 22)
                        End If

                        ShowErrorMessage(returnData, tmpObject.ObjectSystem, Me, False)

            End Select

            Call DebugPrint("frmPCsave - 4")

        Catch e As Exception
            Call DebugPrint("Error in frmPCsave in tmpObject_RequestComplete")
            Call DebugPrint(e.Message)

        Finally
            ' Finally runs for every return code and after any exception, so the object is removed
            ' and the form closed in all cases.
            tmpObject.PCFileName = vbNullString
            Call DebugPrint("frmPCsave - 5")
            tmpObject.SEQUELconnection.SEQUELobjects.Remove(tmpObject.ObjectID)
            Call DebugPrint("frmPCsave - 6")
            ' Lets pending window messages run before the form closes.
            System.Windows.Forms.Application.DoEvents()
            Call Close()

        End Try

    End Sub

    Private Function GetNumberOfRecords() As String
        Dim msg As String = ""
        ' Scans job log entries requested backward with a limit of 10 and stops at the first one
        ' mentioning "records transferred".
        For Each item As String In Me.tmpObject.SEQUELconnection.GetJobLog("0", SEQUELconnection.JobLogSequence.Backward, 10)
            If item.Contains("records transferred") Then
                ' Skips the first 11 characters and takes the leading digits, e.g. "12345678901" &
                ' "250 records transferred" gives "250"; no digits there gives an empty string,
                ' which the caller leaves out.
                msg = System.Text.RegularExpressions.Regex.Match(Mid(item, 12), "^[0-9]+").Groups(0).Value
                Return msg
            End If
        Next

        Return msg
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' F1 shows help for the active control's keyword, falling back to the form's keyword when
        ' that is empty.
        If keyData = Keys.F1 Then
            Dim strHelp As String = Me.HelpProvider1.GetHelpKeyword(If(Me.ActiveControl IsNot Nothing, Me.ActiveControl, Me))
            If strHelp Is Nothing OrElse strHelp.Trim.Length = 0 Then
                strHelp = Me.HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(strHelp)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function
End Class
