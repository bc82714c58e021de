' Shared state and helper routines for a Windows Forms client that runs SEQUEL objects. The
' ASemail, ASout, ASprint, PCprint, PCsave and DisplaySEQUELobject routines branch on an object's
' return type, set its ObjectAction, then either call Run directly in quiet mode or open the
' matching form; after each modal dialog they re-activate the caption of a hosting COM window.
' Client reports go through frmCrystal1 or frmCrystal2, chosen by CroViewerVersion and guarded by
' LastCrystalType, which ties the process to the first license type it used. Every routine shares
' nested wait/busy cursor counters, the Where stack and DebugPrint logging, so each CursorWait
' needs a matching CursorReset or a full reset. Main reads the command line once, sets the logging
' and preview flags, and then either opens the explorer or passes the switches to ParseParameters;
' Win32 declarations, constants and structures used across the program close the module.
Option Explicit On

Public Module modViewPoint

   ''' <summary>
   ''' Full path of viewpoint.chm beside the executable; ShowHelp below opens help by plain file
   ''' name rather than through this field.
   ''' </summary>
   Public HelpFile As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "viewpoint.chm")

   ''' <summary>
   ''' Single designer instance that DisplaySEQUELobject reads to caption SQL-run views with the
   ''' design object's library and name.
   ''' </summary>
   Public objDesigner As cDesigner
   ''' <summary>
   ''' Created on first use by EditSEQUELapplication, which allows only one application design
   ''' session at a time through this instance.
   ''' </summary>
   Public objSQLapp As cSQLapp
   ''' <summary>
   ''' Main clears this once the explorer is shown; while it is True, the alternate-viewer path of
   ''' DisplaySEQUELobject closes frmStart.
   ''' </summary>
   Public startupFormLoaded As Boolean
   Public GrammarFileName As String
   Public ActivefrmViewerCnt As Short
   Public RunOnExit As String
   Public frmProcessingShown As Boolean
   ''' <summary>
   ''' Cancel flag raised by the send dialogs. ASemailSEQUELobject reads it after the dialog closes,
   ''' and its client table branch clears it first so that only a cancel from that dialog stops the
   ''' export.
   ''' </summary>
   Public gbCancel As Boolean
   Public currentSystem As String
   ''' <summary>
   ''' While True, CursorReset returns at once, so wait and busy counts survive any resets issued
   ''' during dashboard loading; CursorResetAll does not check this flag.
   ''' </summary>
   Public LoadingDashboard As Boolean
   Public gbFromDesign As Boolean
   Public gbScriptRunning As Boolean
   Public runningGALRINOR As Boolean
   ''' <summary>
   ''' Created once in Main, after the connection collection has been confirmed.
   ''' </summary>
   Friend TerminationIndicator As cTerminator
   Public groupFieldTypes As groupFieldType
   ''' <summary>
   ''' NewFrmCrystal2 increments this before it constructs the form, so a failed construction still
   ''' advances the count.
   ''' </summary>
   Public CrystalReportNumber As Integer = 0
   ''' <summary>
   ''' When this is non-empty, CroViewerVersion returns it unchanged and skips both the license type
   ''' and the viewer setting.
   ''' </summary>
   Public LastCrystalVersionUsed As String = ""

   ''' <summary>
   ''' The shared utility stores the qualifier as a number. The getter renders it as text and the
   ''' setter converts with CShort, so a value that is not numeric raises InvalidCastException; Main
   ''' assigns it from GetFileQualifier during startup.
   ''' </summary>
   Public Property FieldQualifier() As String
      Get
         Return CStr(SEQUEL.Common.Utilities.Utility.FieldQualifier)
      End Get
      Set(ByVal value As String)
         SEQUEL.Common.Utilities.Utility.FieldQualifier = CShort(value)
      End Set
   End Property

   ''' <summary>
   ''' Emails an object's results from the host. View, host report and table objects run with
   ''' ObjectAction ASEmail. Client reports are exported on the PC, copied to the host IFS and sent
   ''' with doEsendMail, and client tables are exported into the temp directory by frmPCTable. With
   ''' noActionPrompt True the send dialog is skipped unless the object has no email address. Normal
   ''' completion ends with a full cursor reset; cancels and a failed viewer form leave through L1
   ''' instead.
   ''' </summary>
   Public Sub ASemailSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASEmail
            ' noActionPrompt is ByRef, so forcing the prompt here also clears the caller's flag.
            If Len(newSEQUELobject.EmailAddress) = 0 Then noActionPrompt = False
            If noActionPrompt Then
               ' The wait level raised on this quiet path is cleared by the full reset at the end
               ' of the routine.
               CursorWait()
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
            Else
               ' frmASSend is the My.Forms default instance. It is configured through tmpViewObj
               ' and formMode before ShowDialog, and is owned by the COM host window when one
               ' exists.
               My.Forms.frmASSend.tmpViewObj = newSEQUELobject
               My.Forms.frmASSend.formMode = ViewPoint.frmASSend.emailModes.SEQUELobject
               My.Forms.frmASSend.ShowDialog(ActiveConnections.COMFormWindow)
               ' COMFormHwnd is used as a condition, so any nonzero handle counts. WM_NCACTIVATE
               ' with wParam -1 (true) makes that window paint its caption as active again after
               ' the modal dialog closes.
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
               ' Assigning Nothing to a My.Forms default instance disposes it, so the next use
               ' builds a fresh dialog without the previous object's settings.
               My.Forms.frmASSend = Nothing
            End If
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
            ' License-type guard. LastCrystalType is 0 until the first client report, so the first
            ' one always passes and then records its connection's ClientRWLicenseType; a later
            ' object whose connection reports a different type is refused until restart. Example:
            ' a report on a UserBased connection followed by one on a Named connection gives the
            ' restart message on the second.
            If LastCrystalType <> 0 And LastCrystalType <> newSEQUELobject.SEQUELconnection.ClientRWLicenseType Then
               IsImportedObj = False
               cntr = 0
               ' Clears the processing display and all cursor nesting before the message, because
               ' Exit Sub skips the routine's final reset.
               ShowProcessing(IsImportedObj, cntr, 0)
               IsImportedObj = True
               CursorReset(IsImportedObj)
               Dim logMsg As String = "User must restart ViewPoint to email Client Reports using a different license type."
               DebugPrint(logMsg)
               MessageBox.Show("You must restart ViewPoint to email Client Reports using a different license type.", "ViewPoint", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Exit Sub
            End If
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASEmail
            If Len(newSEQUELobject.EmailAddress) = 0 Then noActionPrompt = False
            If noActionPrompt Then
               CursorWait()
               SaveRecent(newSEQUELobject, 0, False)
            Else
               My.Forms.frmASSend.tmpViewObj = newSEQUELobject
               My.Forms.frmASSend.formMode = ViewPoint.frmASSend.emailModes.SEQUELobject
               My.Forms.frmASSend.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
               ' A cancelled send dialog leaves through L1, skipping the export, the email and the
               ' final cursor reset.
               If My.Forms.frmASSend.cancelled Then GoTo L1
               My.Forms.frmASSend = Nothing
            End If
            If gbCancel Then GoTo L1
            ' The type is recorded only after the prompt, so a cancelled email does not pin the
            ' license type for later client reports.
            LastCrystalType = newSEQUELobject.SEQUELconnection.ClientRWLicenseType
            ' GetTempFileName creates an empty file and returns its full path. Path.Combine
            ' returns its second argument when that argument is rooted, so sFile is exactly that
            ' new file.
            Dim sFile = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetTempFileName())
            Dim mstr = CroViewerVersion(newSEQUELobject)
            ' Both viewer versions follow the same steps with their own form class: build the
            ' form, bind the object, load, record it in the recent list, then export to sFile in
            ' the object's ASoutFileTypeStr format.
            Select Case mstr
               Case "11"
                  Dim crxFrm As frmCrystal1 = NewFrmCrystal1()
                  ' When NewFrmCrystal1 returns Nothing it has already shown its own message and
                  ' cleared the cursor.
                  If crxFrm Is Nothing Then GoTo L1
                  CursorWait()
                  crxFrm.ascobject = newSEQUELobject
                  crxFrm.loadForm()
                  SaveRecent(newSEQUELobject, 0, False)
                  ' A failed export skips the host copy and the email, but L2 still removes the
                  ' temp file.
                  If Not crxFrm.PCReportExport(sFile, newSEQUELobject.ASoutFileTypeStr) Then
                     GoTo L2
                  End If
                  crxFrm = Nothing
               Case "2008"
                  Dim crxFrm As frmCrystal2 = NewFrmCrystal2()
                  If crxFrm Is Nothing Then GoTo L1
                  CursorWait()
                  crxFrm.ascobject = newSEQUELobject
                  crxFrm.loadForm()
                  SaveRecent(newSEQUELobject, 0, False)
                  If Not crxFrm.PCReportExport(sFile, newSEQUELobject.ASoutFileTypeStr) Then
                     GoTo L2
                  End If
                  crxFrm = Nothing
            End Select
            ' Host-side name: "/tmp/T", then the job number, a 15-digit yyMMddHHmmssfff stamp and
            ' ".tmp". The millisecond stamp keeps repeated sends from one job apart; for job
            ' number 123456 the name is /tmp/T123456 followed by fifteen digits and .tmp.
            mstr = "/tmp/T" & newSEQUELobject.SEQUELconnection.JobNumber & Date.Now.ToString("yyMMddHHmmssfff") & ".tmp"
            newSEQUELobject.EmailFileName = mstr
            ' doEsendMail attaches the copied file; passing True adds " :/D" to each attachment
            ' entry of the mail command.
            newSEQUELobject.SEQUELconnection.CopyPCfileToIFS(sFile, newSEQUELobject.EmailFileName)
            doEsendMail(newSEQUELobject, True)
L2:
            ' The PC temp file is removed on both the success and the failed-export paths, and a
            ' failure to delete it is ignored.
            Try
               System.IO.File.Delete(sFile)
            Catch ex As Exception
            End Try
         ' For client tables the form is built before the prompt, and the export target is
         ' GetTempDir() joined directly with ASoutFileName.
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASEmail
            Dim crxFrm As frmPrintCT = New frmPrintCT
            ' Clearing the flag first keeps a stale cancel from an earlier dialog from blocking
            ' this export.
            gbCancel = False
            If Not noActionPrompt Then
               My.Forms.frmASSend.tmpViewObj = newSEQUELobject
               My.Forms.frmASSend.formMode = ViewPoint.frmASSend.emailModes.SEQUELobject
               My.Forms.frmASSend.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
               My.Forms.frmASSend = Nothing
            End If
            If Not gbCancel Then
               CursorWait()
               crxFrm.ascobject = newSEQUELobject
               crxFrm.LoadForm()
               SaveRecent(newSEQUELobject, 0, False)
               crxFrm.PCTableExport(GetTempDir() & newSEQUELobject.ASoutFileName, newSEQUELobject.ASoutFileTypeStr)
            End If
            crxFrm = Nothing
         ' Any other return type gets a message and then falls through to the final full cursor
         ' reset.
         Case Else
            Dim sMsg As String
            sMsg = "ViewPoint can't email this type of object"
            safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End Select
      IsImportedObj = True
      CursorReset(IsImportedObj)
L1:
   End Sub


   ''' <summary>
   ''' Sends a view, host report or table to a document on the host, with ObjectAction ASOutDoc and
   ''' ASoutReplaceRecords set. In quiet mode the object is recorded and run directly; otherwise
   ''' frmPCdoc opens with bShortCut False. Other types get a message after all cursor nesting is
   ''' cleared.
   ''' </summary>
   Public Sub ASoutDocSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASOutDoc
            ' Replace-records is set for both the quiet run and the dialog, so the dialog starts
            ' from True.
            newSEQUELobject.ASoutReplaceRecords = True
            If noActionPrompt Then
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
            Else
               ' The document name defaults to the object name before the dialog opens.
               newSEQUELobject.PCFileName = newSEQUELobject.ObjectName
               My.Forms.frmPCdoc.tmpViewObj = newSEQUELobject
               My.Forms.frmPCdoc.bShortCut = False
               My.Forms.frmPCdoc.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
            End If
         Case Else
            IsImportedObj = True
            CursorReset(IsImportedObj)
            Dim sMsg As String
            sMsg = "ViewPoint can't save this type of object"
            safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)

      End Select
   End Sub


   ''' <summary>
   ''' Transfers a view or table into a table on the object's own system (ObjectAction ASOutTable).
   ''' The connection comes from ActiveConnections.Add for ObjectSystem and must pass a capability
   ''' check before anything else happens. Quiet mode adds a library authority check; the dialog
   ''' path opens frmOutTable without it.
   ''' </summary>
   Public Sub ASoutTableSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      'do a table transfer to this AS400
      Dim tmpConnection As SEQUEL.Data.SEQUELconnection = ActiveConnections.Add(newSEQUELobject.ObjectSystem, "", "", "*SEQUEL")
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)

      ' SEQUELVersion is compared as a string, which orders correctly for the fixed-width,
      ' zero-padded form used here: "08.06.000001" is greater than "08.05.000050" because its
      ' sixth character, 6, is greater than 5. Both operands of And are always evaluated.
      If Not (tmpConnection.multiPlatformCapable And tmpConnection.SEQUELVersion > "08.05.000050") Then
         'target does not support remote database transfer
         IsImportedObj = True
         CursorReset(IsImportedObj)
         Dim LogMsg As String
         LogMsg = String.Format("This feature is unavailable. {0} is not capable of remote database transfer.", tmpConnection.SystemName)
         safeMsgBox(LogMsg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
         Exit Sub
      End If

      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASOutTable
            If noActionPrompt Then
               SaveRecent(newSEQUELobject, 0, False)
               'if using default lib then make sure user has default library authority
               Dim errMsg As String
               ' When DftChgDft is False, the output library is restricted to DftOutFileCrtLib.
               ' StrComp with CompareMethod.Text ignores case, so "mylib" matches "MYLIB", but any
               ' other library is refused before Run.
               If Not tmpConnection.DftChgDft Then
                  If StrComp(newSEQUELobject.ASoutLibraryName, tmpConnection.DftOutFileCrtLib, CompareMethod.Text) <> 0 Then
                     errMsg = "User not allowed to create an Outfile in library " & newSEQUELobject.ASoutLibraryName
                     DebugPrint(errMsg)
                     IsImportedObj = True
                     CursorReset(IsImportedObj)
                     errMsg = "You are not authorized to create an Outfile in library " & newSEQUELobject.ASoutLibraryName
                     safeMsgBox(errMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                     Exit Sub
                  End If
               End If
               newSEQUELobject.Run(0, False)
            Else
               My.Forms.frmOutTable.tmpViewObj = newSEQUELobject
               My.Forms.frmOutTable.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
            End If
         Case Else
            IsImportedObj = True
            CursorReset(IsImportedObj)
            Dim sMsg As String
            sMsg = "ViewPoint can't save this type of object"
            safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End Select
   End Sub

   ''' <summary>
   ''' Writes a view, table or script result to an outfile on the host (ObjectAction ASOutfile). It
   ''' applies the same quiet-mode library authority rule as ASoutTableSEQUELobject, without that
   ''' routine's capability check. Scripts qualify only when ScriptView is set; other scripts get
   ''' the same refusal as unsupported types.
   ''' </summary>
   Public Sub ASoutFileSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      Dim tmpConnection As SEQUEL.Data.SEQUELconnection = ActiveConnections.Add(newSEQUELobject.ObjectSystem, "", "", "*SEQUEL")
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
            ' Scripts share the first Case so they pass the type test, and are then filtered here
            ' on ScriptView.
            If newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script And Not newSEQUELobject.ScriptView Then
               IsImportedObj = True
               CursorReset(IsImportedObj)
               Dim sMsg As String = "ViewPoint can't save this type of object"
               safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
               Exit Sub
            End If
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASOutfile
            If noActionPrompt Then
               SaveRecent(newSEQUELobject, 0, False)
               'if using default lib then make sure user has default library authority
               Dim errMsg As String
               If Not tmpConnection.DftChgDft Then
                  If StrComp(newSEQUELobject.ASoutLibraryName, tmpConnection.DftOutFileCrtLib, CompareMethod.Text) <> 0 Then
                     errMsg = "User not allowed to create an Outfile in library " & newSEQUELobject.ASoutLibraryName
                     DebugPrint(errMsg)
                     IsImportedObj = True
                     CursorReset(IsImportedObj)
                     errMsg = "You are not authorized to create an Outfile in library " & newSEQUELobject.ASoutLibraryName
                     safeMsgBox(errMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                     Exit Sub
                  End If
               End If
               newSEQUELobject.Run(0, False)
            Else
               My.Forms.frmOutFile.tmpViewObj = newSEQUELobject
               My.Forms.frmOutFile.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
            End If
         Case Else
            IsImportedObj = True
            CursorReset(IsImportedObj)
            Dim sMsg As String
            sMsg = "ViewPoint can't save this type of object"
            safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End Select
   End Sub


   ''' <summary>
   ''' Prints a view, host report or table on a host printer (ObjectAction ASPrint). Quiet mode runs
   ''' it directly. Otherwise host reports open frmReport and the other two types open frmASPrint,
   ''' each followed by the caption re-activation of the COM host window.
   ''' </summary>
   Public Sub ASprintSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASPrint
            If noActionPrompt Then
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
            Else
               If newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport Then
                  My.Forms.frmReport.tmpViewObj = newSEQUELobject
                  My.Forms.frmReport.ShowDialog(ActiveConnections.COMFormWindow)
                  If ActiveConnections.COMFormHwnd Then
                     SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
                  End If
               Else
                  My.Forms.frmASPrint.tmpViewObj = newSEQUELobject
                  My.Forms.frmASPrint.ShowDialog(ActiveConnections.COMFormWindow)
                  If ActiveConnections.COMFormHwnd Then
                     SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
                  End If
               End If
            End If
         Case Else
            IsImportedObj = True
            CursorReset(IsImportedObj)
            Dim sMsg As String
            sMsg = "ViewPoint can't print this type of object"
            safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End Select
   End Sub

   ''' <summary>
   ''' Works on the ByRef argument in place. Trace for "a", "'x", an empty line and "b" joined by
   ''' CRLF: "a" is kept and st moves past its CRLF; "'x" is cut with its CRLF and st stays put, so
   ''' the empty line that slides into place is tested and cut next. "b" has no CRLF after it, InStr
   ''' returns 0, and that last line is never tested, even when it is a comment.
   ''' </summary>
   Private Function cleanUPD(ByRef Str As String) As String
      On Error Resume Next
      ' each line that starts with a ' or is empty
      ' is removed from the string
      Dim st As Integer = 1, en As Integer = 1
      Do Until en = 0
         en = InStr(st, Str, vbCrLf)
         If en = 0 Then
            Exit Do
         Else
            Dim lineStr As String
            lineStr = Trim(Mid(Str, st, (en - st)))
            If (Left(lineStr, 1) = "'") Or (Len(lineStr) = 0) Then
               ' Cutting the line together with its two-character CRLF leaves st on the start of
               ' the next line, so consecutive removable lines are all caught.
               Str = Left(Str, st - 1) & Mid(Str, en + 2)
            Else
               st = en + 2
            End If
         End If
      Loop
      Return Str
   End Function


   ''' <summary>
   ''' Converts a host timestamp in CYYMMDDHHMMSS form to display text. The input is padded with
   ''' zeros to 13 characters, so a date-only value gets midnight, and because the argument is ByRef
   ''' the caller's string is rewritten with that padding. Blank input returns an empty string;
   ''' after a conversion error the message is logged and the function ends without a Return, so it
   ''' yields Nothing.
   ''' </summary>
   Public Function ConvertAS400Date(ByRef dateStr As String) As String
      On Error GoTo L2
      If Trim(dateStr) = "" Then Return ""
      dateStr = Left(dateStr & "000000000000", 13)
      Dim sTime As SystemTime
      ' Century digit rule: (C + 19) * 100 plus the two-digit year, so C = 0 gives 1900 + YY and C
      ' = 1 gives 2000 + YY.
      sTime.Year_Renamed = CShort((CDbl(Left(dateStr, 1)) + 19) * 100 + CDbl(Mid(dateStr, 2, 2)))
      sTime.Month_Renamed = CShort(Mid(dateStr, 4, 2))
      sTime.Day_Renamed = CShort(Mid(dateStr, 6, 2))
      sTime.Hour_Renamed = CShort(Mid(dateStr, 8, 2))
      sTime.Minute_Renamed = CShort(Mid(dateStr, 10, 2))
      sTime.Second_Renamed = CShort(Mid(dateStr, 12, 2))
      Dim ftime As Double
      ' oleaut32 turns the SYSTEMTIME into an OLE automation date. Date.FromOADate reads that
      ' value back, and CStr formats it with the current culture.
      SystemTimeToVariantTime(sTime, ftime)
      Return CStr(Date.FromOADate(ftime))
L2:
      DebugPrint(String.Format("modViewPoint_ConvertAS400Date error: {0} {1}", Err.Number, Err.Description))
   End Function

   ''' <summary>
   ''' Thin wrapper over SEQUEL.Data.CopyFacade; the target comes first and the source second, as in
   ''' CopyTableProperties.
   ''' </summary>
   Public Sub CopySEQUELObject(ByRef TargetObject As SEQUEL.Data.SEQUELobject, ByRef SourceObject As SEQUEL.Data.SEQUELobject)


      SEQUEL.Data.CopyFacade.CopySEQUELObject(TargetObject, SourceObject)

   End Sub


   Public Sub CopyTableProperties(ByRef TargetObject As SEQUEL.Data.SEQUELobject, ByRef SourceObject As SEQUEL.Data.SEQUELobject)

      SEQUEL.Data.CopyFacade.CopyTableProperties(TargetObject, SourceObject)

   End Sub

   ''' <summary>
   ''' Text handed to the clipboard worker; each CopyToClip call overwrites it before starting a new
   ''' thread.
   ''' </summary>
   Private sClipText As String
   Private clipThread As System.Threading.Thread

   ''' <summary>
   ''' Clipboard access needs a single-threaded apartment, so each call starts a fresh STA thread.
   ''' The thread is not joined: CopyToClip returns before the clipboard is written, and CopyToClip2
   ''' reports any failure from the worker thread.
   ''' </summary>
   Public Sub CopyToClip(ByVal sText As String)
      'use an STA thread to set the clipboard
      sClipText = sText
      clipThread = New System.Threading.Thread(AddressOf CopyToClip2)
      clipThread.SetApartmentState(System.Threading.ApartmentState.STA)
      clipThread.Start()
   End Sub

   Private Sub CopyToClip2()
      Try
         ' Clearing first removes formats left by an earlier copy, so the clipboard holds only the
         ' new text.
         My.Computer.Clipboard.Clear()
         My.Computer.Clipboard.SetText(sClipText)
      Catch ex As Exception
         Dim errMsg As String = "Copy to clipboard failed: " & Err.Description
         safeMsgBox(errMsg, MsgBoxStyle.Exclamation, "Copy to Clipboard Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
      End Try
   End Sub

   ''' <summary>
   ''' Nesting counts. Each CursorWait or CursorBusy adds one and each plain CursorReset removes
   ''' one; UpdateCursor shows the wait cursor while intCursorWait is positive, otherwise the busy
   ''' cursor while intCursorBusy is positive.
   ''' </summary>
   Private intCursorWait As Short
   Private intCursorBusy As Short

   Public Sub CursorBusy()
      intCursorBusy = CShort(intCursorBusy + 1)
      UpdateCursor()
   End Sub

   ''' <summary>
   ''' Decrements the wait count first, and touches the busy count only when no wait level remains.
   ''' Example: two CursorWait calls and one CursorBusy give 2/1; three plain resets then go to 1/1
   ''' (wait), 0/1 (busy cursor) and 0/0 (default). ResetAll drops both counts to zero at once.
   ''' While LoadingDashboard is set nothing changes, not even the cursor on screen.
   ''' </summary>
   Public Sub CursorReset(Optional ByRef ResetAll As Boolean = False)
      If LoadingDashboard Then Exit Sub
      If ResetAll Then
         intCursorWait = 0
         intCursorBusy = 0
      Else
         If intCursorWait > 0 Then
            intCursorWait = CShort(intCursorWait - 1)
         ElseIf intCursorBusy > 0 Then
            intCursorBusy = CShort(intCursorBusy - 1)
         End If
      End If
      UpdateCursor()
   End Sub

   ''' <summary>
   ''' Same as CursorReset(True), except that it ignores LoadingDashboard.
   ''' </summary>
   Public Sub CursorResetAll()
      intCursorWait = 0
      intCursorBusy = 0
      UpdateCursor()
   End Sub

   Public Sub CursorWait()
      intCursorWait = CShort(intCursorWait + 1)
      UpdateCursor()
   End Sub

   ''' <summary>
   ''' Every log line in this module goes through here, always with True as the second argument to
   ''' the utility.
   ''' </summary>
   Public Sub DebugPrint(ByRef debugMsg As String)
      SEQUEL.Common.Utilities.Utility.DebugPrint(debugMsg, True)
   End Sub

   ''' <summary>
   ''' Logs an event as "from: name [type] data=[obj]", unless the first six characters of the name,
   ''' compared case-insensitively, are DEBUGP, CURSOR, WHEREP or SETWHA.
   ''' </summary>
   Public Sub DebugEvent(eFrom As String, eName As String, eObj As Object, eType As Object)
      ' write selected events to the debug file
      Dim evtNameUpper As String = String.Format(String.Format("{0}{1}", eName, Space(6))).Substring(0, 6).ToUpperInvariant()
      If evtNameUpper <> "DEBUGP" AndAlso evtNameUpper <> "CURSOR" AndAlso evtNameUpper <> "WHEREP" AndAlso evtNameUpper <> "SETWHA" Then

         Dim debugMsg As String = String.Format("{0}: {1}", eFrom, eName)

         ' ToString on a Nothing eType or eObj throws; the empty Catch then leaves that part out
         ' of the line instead of failing.
         Try
            If Not String.IsNullOrEmpty(eType.ToString()) Then
               debugMsg &= String.Format(" [{0}]", eType)
            End If
         Catch
         End Try

         Try
            If Not String.IsNullOrEmpty(eObj.ToString()) Then
               debugMsg &= String.Format(" data=[{0}]", eObj)
            End If
         Catch
         End Try

         DebugPrint(debugMsg)
      End If
   End Sub

   ''' <summary>
   ''' Shows an object's results on screen, picking the form by ObjectReturnType: frmViewer for
   ''' views, tables and applications, frmSplFile for host reports, frmCrystal1 or frmCrystal2 for
   ''' client reports, frmPrintCT for client tables, frmScriptRun for scripts, and SequelDashboard
   ''' or cDashboard for dashboards. After setup, any runtime error jumps to L2, which closes the
   ''' form created for that type, removes the object from its connection and resets cursor and
   ''' progress. On normal completion the caller's reference is cleared, since it is ByRef, and one
   ''' Where entry is popped.
   ''' </summary>
   Public Sub DisplaySEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, _
                                  Optional ByRef OptFile As Boolean = False, _
                                  Optional ByRef HideDataView As Boolean = False, _
                                  Optional ByRef inBatch As Boolean = False, _
                                  Optional ByRef skipBatchDialog As Boolean = False, _
                                  Optional ByRef Dashboard As Boolean = False, _
                                  Optional ByRef saveVars As Boolean = False, _
                                  Optional ByRef GraphColumn As Short = 0, _
                                  Optional ByRef GraphColCnt As Short = 0, _
                                  Optional ByVal bFromDesign As Boolean = False, _
                                  Optional ByVal bRegroupView As Boolean = False, _
                                  Optional ByVal sOverrideXML As String = Nothing, _
                                  Optional ByVal displayInAlt As Boolean = False, _
                                  Optional ByRef tmpDashboard As cDashboard = Nothing, _
                                  Optional ByRef sequelDashboard As SequelDashboard = Nothing)

      Dim NewFrmViewer As ViewPoint.frmViewer
      Dim NewFrmSplFile As ViewPoint.frmSplFile
      Dim NewFrmPrintCT As ViewPoint.frmPrintCT
      Dim NewFrmSUrun As ViewPoint.frmScriptRun
      Dim strError As String
      Dim sError As Long
      Dim mOrgCnt As Integer

      ' Alternate-viewer requests bypass every form below. The object is recorded and handed to
      ' clsDisplayResultsInAlternateViewer, all cursor nesting is cleared, and the startup form is
      ' closed if it is still up.
      If displayInAlt OrElse newSEQUELobject.DisplayInAlternateViewer Then
         SaveRecent(newSEQUELobject, 0, False)
         Dim displayResultsInAlternateViewer As New clsDisplayResultsInAlternateViewer
         displayResultsInAlternateViewer.DisplayResultsInAlternateViewer(newSEQUELobject)
         CursorReset(True)
         If startupFormLoaded Then My.Forms.frmStart.Close()
         Exit Sub
      End If

      ' Lets pending window messages run before the cursor and progress change. The Resume Next
      ' that follows covers only the progress step; L2 takes over before the dispatch on type.
      System.Windows.Forms.Application.DoEvents()
      On Error Resume Next
      CursorWait()

      'increment progress bar
      If Not (HideDataView Or inBatch) Then
         If newSEQUELobject.ObjectReturnType <> SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script Then
            ' Progress shows only for visible, non-batch, non-script runs, and then only when the
            ' first-run time estimate exceeds 1 or the object is a client report, which gets
            ' progress regardless of the estimate.
            If (newSEQUELobject.ObjectRunTime_First > 1) Or (newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport) Then
               With newSEQUELobject
                  ShowProcessing(True, .ObjectRunTime_First, 0)
               End With
            End If
         End If
      End If

      On Error GoTo L2
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (view, table, application)", newSEQUELobject.ObjectName))

            ' A script view is resolved first and then displayed through the temporary view it
            ' produces, read from library QTEMP.
            If newSEQUELobject.ScriptView Then
               newSEQUELobject.ScriptViewResolveResult()
               newSEQUELobject.viewName = newSEQUELobject.ScriptViewTempViewName
               newSEQUELobject.ViewLibrary = "QTEMP"
            End If

            ' With the legacy grid turned off, the routine returns here, after the script-view
            ' redirection, without creating a viewer or running the object.
            If (UseLegacyDataGrid() = False) Then Exit Sub

            DebugPrint("DisplaySEQUELobject: " & newSEQUELobject.ObjectName & " (before CreateNewFrmViewer)")
            ' The form comes back through the ByRef argument. If construction failed it stays
            ' Nothing, and the first member access below raises an error that L2 handles.
            CreateNewFrmViewer(NewFrmViewer, bFromDesign, bRegroupView, sOverrideXML, HideDataView)

            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
            If newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table Then
               NewFrmViewer.Icon = My.Resources.table
            ElseIf newSEQUELobject.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application Then
               NewFrmViewer.Icon = My.Resources.application
            End If

            If newSEQUELobject.RunUsingSQL Then
               If objDesigner IsNot Nothing Then
                  If objDesigner.dsnViewObj IsNot Nothing Then
                     ' In VB a String compared with Nothing is also equal when the string is
                     ' empty, so an unnamed design object gets the "Untitled View - Design"
                     ' caption.
                     If objDesigner.dsnViewObj.ObjectName = Nothing Then
                        newSEQUELobject.ObjectText = "Untitled View - Design"
                     Else
                        newSEQUELobject.ObjectText = objDesigner.dsnViewObj.ObjectLibrary & "/" & objDesigner.dsnViewObj.ObjectName & " - Design"
                     End If
                  End If
               End If
            End If

            DebugPrint(String.Format("DisplaySEQUELobject: {0} (set tmpViewObj)", newSEQUELobject.ObjectName))
            NewFrmViewer.tmpViewObj = newSEQUELobject

            ' View variables for this object are cached within the object
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (set variables)", newSEQUELobject.ObjectName))
            NewFrmViewer.tmpViewObj.SEQUELvariables = newSEQUELobject.SEQUELvariables

            ' sequelDashboard may be Nothing; the classic dashboard fields are set only when
            ' Dashboard is True.
            NewFrmViewer.sequelDashboard = sequelDashboard

            If Dashboard Then
               NewFrmViewer.inClassicDashboard = True

               NewFrmViewer.tmpClassicDashboard = tmpDashboard
            End If
            ' Graph settings are passed only for a positive column; otherwise GraphColCnt is
            ' ignored.
            If GraphColumn > 0 Then
               NewFrmViewer.GraphColumn = GraphColumn
               NewFrmViewer.GraphColumnCnt = GraphColCnt
            End If
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (before LoadForm)", newSEQUELobject.ObjectName))

            NewFrmViewer.saveVarsInGALRINOR = saveVars

            NewFrmViewer.LoadForm()
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (after LoadForm)", newSEQUELobject.ObjectName))

            ' Only objects opened directly, not from an option file and not part of an
            ' application, get a recent-list entry; the others only have their last-used stamp
            ' updated on the host.
            If Not OptFile And Len(newSEQUELobject.appName) = 0 Then
               SaveRecent(newSEQUELobject, 0, True)
            Else
               updateObjectLastUsed(newSEQUELobject.SEQUELconnection, newSEQUELobject.ObjectLibrary, newSEQUELobject.ObjectName)
            End If

            ' Run comes after LoadForm and the recent-list update, the same order every display
            ' branch uses, so the form is bound to the object before results start.
            newSEQUELobject.Run(0, False)
            NewFrmViewer = Nothing
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (host report)", newSEQUELobject.ObjectName))
            NewFrmSplFile = New ViewPoint.frmSplFile
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
            NewFrmSplFile.tmpViewObj = newSEQUELobject
            NewFrmSplFile.sequelDashboard = sequelDashboard
            If Dashboard Then
               NewFrmSplFile.inDashboard = True
               NewFrmSplFile.tmpDashboard = tmpDashboard
            End If
            NewFrmSplFile.saveVarsInGALRINOR = saveVars
            NewFrmSplFile.loadform()
            If Not OptFile Then
               SaveRecent(newSEQUELobject, 0, True)
            End If
            newSEQUELobject.Run(0, False)
            NewFrmSplFile = Nothing

         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport

            DebugPrint(String.Format("DisplaySEQUELobject: {0} (client report)", newSEQUELobject.ObjectName))

            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
            ' Same license-type guard as the email routine. When it refuses, progress and cursor
            ' are cleared here, because this path continues to the normal exit rather than to L2.
            If LastCrystalType <> 0 And LastCrystalType <> newSEQUELobject.SEQUELconnection.ClientRWLicenseType Then

               ShowProcessing(False, 0, 0)
               CursorReset(True)
               DebugPrint("User must restart ViewPoint to display Client Reports using a different license type.")
               MessageBox.Show("You must restart ViewPoint to display Client Reports using a different license type.", "ViewPoint", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
               LastCrystalType = newSEQUELobject.SEQUELconnection.ClientRWLicenseType

               Select Case CroViewerVersion(newSEQUELobject)
                  Case "11"
                     Dim NewFrmCrystal As frmCrystal1 = NewFrmCrystal1()
                     ' NewFrmCrystal1 has already reported the failure. At L2 Err.Description is
                     ' empty, so the handler cleans up without calling ShowErrorMessage.
                     If NewFrmCrystal Is Nothing Then GoTo L2
                     NewFrmCrystal.ascobject = newSEQUELobject
                     NewFrmCrystal.sequelDashboard = sequelDashboard
                     NewFrmCrystal.ascobject.SEQUELvariables = newSEQUELobject.SEQUELvariables
                     If Dashboard Then
                        NewFrmCrystal.inDashboard = True
                        NewFrmCrystal.tmpDashboard = tmpDashboard
                     End If
                     NewFrmCrystal.saveVarsInGALRINOR = saveVars
                     NewFrmCrystal.loadForm()
                     NewFrmCrystal.PCReportDisplay()
                     'Check for form still loaded indicates it actually opened (report could be running though)
                     If NewFrmCrystal.isLoaded Then
                        ' There are three placements. Inside a new-style dashboard the form is
                        ' moved off-screen to x = -9999 and shown, so it exists without being
                        ' seen; in a classic dashboard it is not shown here; standalone it is
                        ' shown, and TopMost is set and cleared to bring it to the front without
                        ' pinning it there.
                        If Not sequelDashboard Is Nothing Then
                           NewFrmCrystal.Left = -9999
                           NewFrmCrystal.Show()
                        ElseIf Not Dashboard Then
                           NewFrmCrystal.Show()
                           NewFrmCrystal.TopMost = True
                           NewFrmCrystal.TopMost = False
                        End If
                        If Not OptFile Then
                           SaveRecent(newSEQUELobject, 0, True)
                        End If
                     End If
                     NewFrmCrystal = Nothing
                  Case "2008"
                     Dim NewFrmCrystal As frmCrystal2 = NewFrmCrystal2()
                     If NewFrmCrystal Is Nothing Then GoTo L2
                     NewFrmCrystal.ascobject = newSEQUELobject
                     NewFrmCrystal.sequelDashboard = sequelDashboard
                     NewFrmCrystal.ascobject.SEQUELvariables = newSEQUELobject.SEQUELvariables
                     If Dashboard Then
                        NewFrmCrystal.inDashboard = True

                        NewFrmCrystal.tmpDashboard = tmpDashboard
                     End If
                     NewFrmCrystal.saveVarsInGALRINOR = saveVars
                     NewFrmCrystal.loadForm()
                     NewFrmCrystal.PCReportDisplay()
                     If NewFrmCrystal.isLoaded Then
                        If Not sequelDashboard Is Nothing Then
                           NewFrmCrystal.Left = -9999
                           NewFrmCrystal.Show()
                        ElseIf Not Dashboard Then
                           NewFrmCrystal.Show()
                           NewFrmCrystal.TopMost = True
                           NewFrmCrystal.TopMost = False
                        End If
                        If Not OptFile Then
                           SaveRecent(newSEQUELobject, 0, True)
                        End If
                     End If
                     NewFrmCrystal = Nothing
               End Select
            End If
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (client table)", newSEQUELobject.ObjectName))
            NewFrmPrintCT = New frmPrintCT
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
            NewFrmPrintCT.ascobject = newSEQUELobject
            NewFrmPrintCT.sequelDashboard = sequelDashboard
            NewFrmPrintCT.ascobject.SEQUELvariables = newSEQUELobject.SEQUELvariables
            ' For new-style dashboards the client table form is shown off-screen with its toolbar
            ' hidden before it loads; the Show after loading then repeats on a form that is
            ' already visible.
            If Not sequelDashboard Is Nothing Then
               NewFrmPrintCT.Left = -9999
               NewFrmPrintCT.ToolbarShown = False
               NewFrmPrintCT.Show()
            ElseIf Dashboard Then
               NewFrmPrintCT.inDashboard = True

               NewFrmPrintCT.tmpDashboard = tmpDashboard
            End If

            NewFrmPrintCT.saveVarsInGALRINOR = saveVars
            NewFrmPrintCT.LoadForm()
            NewFrmPrintCT.PCTableDisplay()
            If NewFrmPrintCT.isLoaded Then
               If Not Dashboard Then
                  NewFrmPrintCT.Show()
               End If
               If Not OptFile Then
                  SaveRecent(newSEQUELobject, 0, True)
               End If
            End If
            NewFrmPrintCT = Nothing
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script
            DebugPrint(String.Format("DisplaySEQUELobject: {0} (script)", newSEQUELobject.ObjectName))
            NewFrmSUrun = New ViewPoint.frmScriptRun
            NewFrmSUrun.tmpDashboard = tmpDashboard
            newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
            ' RepeatableRun is cleared for every on-screen display of a script.
            newSEQUELobject.RepeatableRun = False
            NewFrmSUrun.tmpObject = newSEQUELobject
            NewFrmSUrun.RunInBatch = inBatch
            If Not OptFile Then
               SaveRecent(newSEQUELobject, 0, True)
            End If
            ' A nonzero msgLevel forces the no-dialog path; because skipBatchDialog is ByRef, the
            ' caller sees it set as well.
            If msgLevel > 0 Then skipBatchDialog = True
            ' Without the dialog, an interactive run uses RunScriptDesignMode with the script's
            ' system, library and name, while a batch run switches the action to ASScript and runs
            ' the script on the host.
            If skipBatchDialog Then
               If Not inBatch Then
                  NewFrmSUrun.RunScriptDesignMode(newSEQUELobject.ObjectSystem, newSEQUELobject.ScriptLibrary, newSEQUELobject.ScriptName, newSEQUELobject)
               Else
                  newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.ASScript
                  newSEQUELobject.Run(0, False)
               End If
            Else
               NewFrmSUrun.ShowDialog(ActiveConnections.COMFormWindow)
               If ActiveConnections.COMFormHwnd Then
                  SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
               End If
            End If
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Dashboard
            ' Here only the legacy dashboard branch writes a recent-list entry.
            If UseLegacyDashboards() = False Then
               Dim newDashboard As New SequelDashboard(newSEQUELobject.SEQUELconnection)
               newDashboard.OpenDashboardSequelObject(newSEQUELobject, False)
            Else
               Dim newDashboard As New cDashboard

               newDashboard.PCDashboardDisplay(newSEQUELobject, False)
               SaveRecent(newSEQUELobject, 0, True)
            End If
         Case Else
            Dim sMsg As String = "Can't display this type of object!"



            safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "Display " & newSEQUELobject.ObjectName, Nothing, Nothing, Enum_msgType.ErrorMsg)
            CursorReset(True)
      End Select
      ' Clears the caller's variable, since the parameter is ByRef.
      newSEQUELobject = Nothing
      WherePop()
      Exit Sub
' Error handler, reached from the GoTo L2 lines and from any runtime error raised after On Error
' GoTo L2.
L2:
      Dim sSystem As String
      sSystem = newSEQUELobject.SEQUELconnection.SystemName
      ' Number and description are captured before any later call can reset Err.
      mOrgCnt = Err.Number
      sError = CLng(mOrgCnt.ToString)
      strError = Err.Description
      Select Case newSEQUELobject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application
            ' Views meant for the alternate viewer are excluded from closing; tables and
            ' applications always close their viewer.
            If newSEQUELobject.ObjectReturnType <> SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View OrElse Not displayInAlt Then
               If NewFrmViewer IsNot Nothing Then
                  NewFrmViewer.Close()
                  NewFrmViewer = Nothing
               End If
            End If

         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
            If NewFrmSplFile IsNot Nothing Then
               NewFrmSplFile.Close()
               NewFrmSplFile = Nothing
            End If
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
            If NewFrmPrintCT IsNot Nothing Then
               NewFrmPrintCT.Close()
               NewFrmPrintCT = Nothing
            End If
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script
            If NewFrmSUrun IsNot Nothing Then
               NewFrmSUrun.Close()
               NewFrmSUrun = Nothing
            End If
      End Select
      If Not newSEQUELobject Is Nothing Then
         ' The object is removed from its connection's SEQUELobjects by ObjectID before the
         ' caller's reference is cleared, so a failed display does not leave it registered.
         newSEQUELobject.SEQUELconnection.SEQUELobjects.Remove(newSEQUELobject.ObjectID)
         newSEQUELobject = Nothing
      End If
      DebugPrint(String.Format("modViewPoint_DisplaySEQUELobject error: {0} {1}", sError, strError))
      CursorReset(True)
      ShowProcessing(False, 0, 0)
      ' Every error is logged above, but only descriptions beginning with V are shown to the user.
      ' ShowErrorMessage then reads job-log markers from fixed positions in that text.
      If strError.StartsWith("V") Then
         ShowErrorMessage(strError, sSystem, Nothing, False)
      End If
   End Sub

   ''' <summary>
   ''' Builds a frmViewer and copies four display options onto it. A constructor failure is only
   ''' logged, and the ByRef argument keeps its incoming value, which is Nothing when called from
   ''' DisplaySEQUELobject.
   ''' </summary>
   Private Sub CreateNewFrmViewer(ByRef NewFrmViewer As ViewPoint.frmViewer, ByVal bFromDesign As Boolean, ByVal bRegroupView As Boolean, ByVal sOverrideXML As String, ByVal HideDataView As Boolean)

      Dim strMsg As String = "modViewPoint_CreateNewFrmViewer (before new)"
      DebugPrint(strMsg)
      Try
         NewFrmViewer = New frmViewer

         strMsg = "modViewPoint_CreateNewFrmViewer (after new)"
         DebugPrint(strMsg)

         With NewFrmViewer
            .mbFromDesign = bFromDesign
            .mbRegroupView = bRegroupView
            .msOverrideXML = sOverrideXML
            .HideDataView = HideDataView
         End With

      Catch ex As Exception
         strMsg = "modViewPoint_CreateNewFrmViewer error: " & ex.Message
         DebugPrint(strMsg)
      End Try

   End Sub

   ''' <summary>
   ''' Builds and runs the host email command for an object: the connection's EmailLibrary, a slash
   ''' and ESNDMAIL, then recipients, an optional subject and message, and an attachment list from
   ''' EmailFileName split on semicolons. Each user value has its single quotes doubled so it stays
   ''' inside its quoted parameter. A nonzero return from RunAS400Command offers the job log through
   ''' ShowJobLogMessage.
   ''' </summary>
   Public Sub doEsendMail(ByRef obj As SEQUEL.Data.SEQUELobject, Optional ByVal DeleteFile As Boolean = False)
      Dim cmd As String
      Dim cmdSuffix As String = ""
      Dim arg As Object
      Dim i As Short
      cmd = obj.SEQUELconnection.EmailLibrary & "/"
      If DeleteFile Then
         cmdSuffix = " :/D"
      End If
      ' CC and BCC addresses join the single recipient string behind ";(cc)" and ";(bcc)" markers:
      ' address A with CC B and BCC C gives RECIPIENT('A;(cc)B;(bcc)C').
      Dim sndto As String = obj.EmailAddress
      If obj.EmailCC.Length > 0 Then
         sndto &= ";(cc)" & obj.EmailCC
      End If
      If obj.EmailBCC.Length > 0 Then
         sndto &= ";(bcc)" & obj.EmailBCC
      End If

      cmd &= "ESNDMAIL RECIPIENT('" & Replace(sndto, "'", "''") & "') "
      If Len(obj.EmailSubject) > 0 Then cmd &= String.Format("SUBJECT('{0}') ", Replace(obj.EmailSubject, "'", "''"))
      If Len(obj.EmailMessage) > 0 Then cmd &= String.Format("MSG('{0}') ", Replace(obj.EmailMessage, "'", "''"))
      If Len(obj.EmailFileName) > 0 Then
         arg = Split(obj.EmailFileName, ";")
         ' safeUbound gives the element count, so one path gives 1.
         If safeUbound(arg) > 0 Then
            cmd &= " ATTLIST("
            For i = 0 To UBound(arg)
               ' Each attachment entry is ('display name' *DFT 'path'), where the display name is
               ' always ASoutFileName and DeleteFile puts " :/D" after the path. Two paths p1;p2
               ' with DeleteFile give " ATTLIST(('name' *DFT 'p1 :/D') ('name' *DFT 'p2 :/D') )".
               cmd = String.Format("{0}('{1}' *DFT '{2}{3}') ", cmd, Replace(obj.ASoutFileName, "'", "''"), Replace(CStr(arg(i)), "'", "''"), cmdSuffix)
            Next
            cmd &= ")"
         End If
      End If
      If obj.SEQUELconnection.RunAS400Command(cmd, False) <> 0 Then
         Dim msg As String = "An error was encountered trying to email the file(s)"
         ShowJobLogMessage(msg, obj.SEQUELconnection.SystemName, Nothing, Nothing)
      End If
   End Sub

   Public Function GetAppDataPath() As String
      Return SEQUEL.Common.Utilities.Utility.ApplicationDataPath
   End Function

   ''' <summary>
   ''' Returns one host special value by name, read from a fixed-width string that the connection's
   ''' GetSpecialValues supplies. The string is cached in Static variables and fetched again only
   ''' when it is empty or when SystemName differs from the previous call's. Names are matched after
   ''' StripQuotes, Trim and UCase, so a quoted lower-case *job also matches; unknown names come
   ''' back as given, trimmed when not blank.
   ''' </summary>
   Public Function getSpecialVal(ByRef SystemName As String, ByRef SpecialVal As String) As String
      Static lastSystemName As Object
      Static specialValues As String
      On Error Resume Next
      'get special values from the AS400
      If (specialValues = Nothing) Or lastSystemName <> SystemName Then
         specialValues = ActiveConnections.Add(SystemName, "", "", "*SEQUEL").GetSpecialValues
      End If
      ' Field layout, 1-based and contiguous: job 1-10, job user 11-20, job number 21-26, job date
      ' 27-32, system date 33-38, system time 39-44, system 45-54, user 55-64, and 63 characters
      ' from 65 for *CMPNAM. For example, *JOBNBR reads Mid(specialValues, 21, 6).
      Select Case UCase(Trim(StripQuotes(SpecialVal)))
         Case "*JOB"
            getSpecialVal = Trim(Left(specialValues, 10))
         Case "*JOBUSER"
            getSpecialVal = Trim(Mid(specialValues, 11, 10))
         Case "*JOBNBR"
            getSpecialVal = Trim(Mid(specialValues, 21, 6))
         Case "*JOBDATE"
            getSpecialVal = Trim(Mid(specialValues, 27, 6))
         Case "*SYSDATE"
            getSpecialVal = Trim(Mid(specialValues, 33, 6))
         Case "*SYSTIME"
            getSpecialVal = Trim(Mid(specialValues, 39, 6))
         Case "*SYSTEM"
            getSpecialVal = Trim(Mid(specialValues, 45, 10))
         Case "*USER"
            getSpecialVal = Trim(Mid(specialValues, 55, 10))
         Case "*CMPNAM"
            getSpecialVal = Trim(Mid(specialValues, 65, 63))
         Case Else
            getSpecialVal = SpecialVal
      End Select
      If getSpecialVal.Trim <> "" Then getSpecialVal = getSpecialVal.Trim
      ' The system is remembered after the lookup, so the next call with a different system
      ' fetches the values again.
      lastSystemName = SystemName
   End Function

   ''' <summary>
   ''' Calls GetSystemDirectoryA with a 261-character buffer filled with nulls. The API returns the
   ''' number of characters it wrote, so Left keeps only the path, and a return of 0 on failure
   ''' gives an empty string.
   ''' </summary>
   Public Function GetSystemDirectory() As String

      Dim Buffer As String
      Dim Ret As Integer

      'Set up buffer area for API function call return
      Buffer = StrDup(261, ControlChars.NullChar)

      'Call the function
      Ret = GetSystemDirectoryA(Buffer, Len(Buffer))
      'Get only the significant data
      GetSystemDirectory = Left(Buffer, Ret)

   End Function


   Public Function GetTempDir() As String
      Return SEQUEL.Common.Utilities.Utility.GetTempDir
   End Function

   ''' <summary>
   ''' Finds keyVal in Str ignoring case, then the first "=" after it, and returns the trimmed text
   ''' up to the next CRLF. Example: for a line Name = "abc" ending in CRLF and key Name, the raw
   ''' value is "abc" with its quotes, which the last step strips to abc. A missing key, or a value
   ''' on a final line with no CRLF, gives an empty string.
   ''' </summary>
   Private Function getUPDvalue(ByRef Str As String, ByRef keyVal As String) As String
      On Error Resume Next
      Dim st As Integer, en As Integer
      Dim lentoKey As Short
      lentoKey = CShort(Len(keyVal))


      getUPDvalue = ""
      st = InStr(1, Str, keyVal, CompareMethod.Text)
      If st > 0 Then
         st = st + lentoKey
         st = InStr(st, Str, "=", CompareMethod.Binary) + 1
         en = InStr(st, Str, vbCrLf)
         If en > 0 Then
            getUPDvalue = Trim(Mid(Str, st, (en - st)))
         End If
      End If
      ' When the value starts with a double quote, both its first and its last characters are
      ' dropped; the last one is not checked.
      If Left(getUPDvalue, 1) = """" Then getUPDvalue = Mid(getUPDvalue, 2, Len(getUPDvalue) - 2)
   End Function

   ''' <summary>
   ''' Checks a control's trimmed text as one name through InvalidName3 and returns 0 when valid,
   ''' nonzero when not; a valid name is written back trimmed. The Static lastErrorControl
   ''' alternates across invalid results: the first records the control and may focus it, the next
   ''' clears the record without focusing, and so on.
   ''' </summary>
   Public Function InvalidName2(ByRef ctlRef As Control, ByVal sNameType As String, Optional ByVal showErrors As Boolean = False, Optional ByVal setfocusOnError As Boolean = False) As Short
      Static lastErrorControl As Control
      Dim ctlValue As String = ctlRef.Text.Trim
      Dim sonce As Boolean = InvalidName3(ctlValue, sNameType, ctlRef.FindForm.Text, showErrors)
      If Not sonce Then
         ctlRef.Text = ctlValue
      ElseIf lastErrorControl Is Nothing Then
         lastErrorControl = ctlRef
         If setfocusOnError Then ctlRef.Focus()
      Else
         lastErrorControl = Nothing
      End If
      ' sonce is a Boolean built from InvalidName3's Short, so CShort gives 0 for valid and -1 for
      ' invalid.
      InvalidName2 = CShort(sonce)


   End Function

   ''' <summary>
   ''' Checks library-qualified names. The first backslash becomes a slash, and a name with no slash
   ''' gets *LIBL/ in front unless it starts with *, ROWID or ROWNUMBER (case-sensitive). The
   ''' library part and then the object part are each checked by InvalidName3, and on success the
   ''' control receives library/object. Example: CUST becomes *LIBL/CUST, both parts pass the
   ''' ten-character limit, and the control then shows *LIBL/CUST.
   ''' </summary>
   Public Function InvalidName2a(ByRef ctlRef As Control, ByRef strNameType As String, Optional ByVal showErrors As Boolean = False, Optional ByVal setfocusOnError As Boolean = False) As Short
      Dim res As String, [lib] As String
      Dim strCaption As String
      Dim atPos As Short, rc As Short
      Dim ctlValue As String = ctlRef.Text.Trim
      [lib] = ""
      res = ""
      strCaption = ctlRef.FindForm.Text
      ' Used as a statement, Mid overwrites in place for the length of "/", one character, so only
      ' the first backslash is replaced: LIB\FILE becomes LIB/FILE.
      If InStr(ctlValue, "\", CompareMethod.Binary) > 0 Then Mid(ctlValue, InStr(ctlValue, "\", CompareMethod.Binary)) = "/"
      If InStr(ctlValue, "/", CompareMethod.Binary) = 0 And (Left(ctlValue, 1) <> "*" And Left(ctlValue, 5) <> "ROWID" And Left(ctlValue, 9) <> "ROWNUMBER") Then
         ctlValue = "*LIBL/" & ctlValue
      End If

      atPos = CShort(InStr(ctlValue, "/", CompareMethod.Binary))
      If atPos > 0 Then
         [lib] = Left(ctlValue, atPos - 1)
         res = Mid(ctlValue, atPos + 1)
         rc = InvalidName3([lib], strNameType, strCaption, showErrors)
         [lib] = [lib] & "/"
      Else
         res = ctlValue
      End If
      ' rc is a Short, so Not works bitwise: Not 0 is -1 (true) and Not -1 is 0 (false). This
      ' holds because InvalidName3 returns only 0 or -1, and it means the object part is checked
      ' only when the library part passed.
      If Not rc Then rc = InvalidName3(res, strNameType, strCaption, showErrors)
      If Not rc Then
         ctlRef.Text = [lib] & res
      ElseIf setfocusOnError Then
         ctlRef.Focus()
      End If
      InvalidName2a = rc

   End Function

   Public Function InvalidName3(ByVal sName As String, ByVal sNameType As String, ByVal sCaption As String, Optional ByVal showErrors As Boolean = False) As Short
      'Parameters: sName = name to check
      '            sNameType = kind of name, used in the error message
      '            sCaption = title of the error message
      '            showErrors = show message if invalid name
      'Returns: 0 if valid name
      '         non-zero if invalid name

      'if name surrounded by quotes then make sure they use valid name (max 10 chars) inside the
      'quotes

      Dim results As Boolean
      ' A quoted name must also end with a quote. When its inner text is unchanged by Ucase400 the
      ' quotes are dropped and the bare name is measured; otherwise the quoted form is kept and
      ' may run to 12 characters, quotes included. Unquoted names pass through Ucase400 before
      ' they are measured.
      If Left(sName, 1) = """" Then
         If Right(sName, 1) <> """" Then
            results = True
         End If
         ' Example: "ABC" in quotes has inner text ABC, unchanged by Ucase400, so sName becomes
         ' ABC with length 3 and passes; unquoted ABCDEFGHIJK has length 11 and fails the
         ' 10-character limit.
         Dim inquotes As String = Mid(sName, 2, Len(sName) - 2)
         If inquotes = Ucase400(inquotes) Then
            sName = Ucase400(inquotes)
         End If
      Else
         sName = Ucase400(sName)
      End If

      If Not results Then
         Dim qoutesIncurred As Short
         If Left(sName, 1) = """" And Right(sName, 1) = """" Then
            qoutesIncurred = 12
         Else
            qoutesIncurred = 10
         End If


         ' An empty name is invalid as well; the result is converted to -1 or 0 on return.
         results = (Len(sName) > qoutesIncurred) Or (Len(sName) = 0)
      End If

      If results Then
         'Name contains more than 10 chars or illegal char or is missing - disallow
         If showErrors Then
            Dim sMsg As String = String.Format("Invalid {0} name.{1}The {0} name must have 10 or fewer characters.{1}Only A-Z, 0-9, @, $, #, and _ are allowed unless the name is enclosed in double quotes.", sNameType, vbCrLf)
            safeMsgBox(sMsg, MsgBoxStyle.Exclamation, sCaption, Nothing, Nothing, Enum_msgType.ErrorMsg)
         End If
      End If

      Return CShort(results)

   End Function


   ''' <summary>
   ''' Reports whether the last connection error starts with one of five message IDs. The trimmed
   ''' errorText must be longer than 7 characters, and its first 7 are searched for in the
   ''' concatenated list.
   ''' </summary>
   Public Function IsAuthorityError() As Boolean
      Dim Str As String
      Str = ActiveConnections.errorText.Trim()
      IsAuthorityError = False
      If Len(Str) > 7 Then
         If InStr("CPF2144CPF2182CPF2189CPF4269CPF9802", Left(Str, 7), CompareMethod.Binary) > 0 Then
            IsAuthorityError = True
         End If
      End If
   End Function

   ''' <summary>
   ''' Compares sysName exactly, case included, with each active connection's SystemName over the
   ''' 1-based collection; the result stays False when nothing matches or the collection is empty.
   ''' </summary>
   Public Function IsSystemActive(ByRef sysName As String) As Boolean
      Dim cntr As Short
      For cntr = 1 To ActiveConnections.count
         If sysName = ActiveConnections.Item(cntr).SystemName Then
            IsSystemActive = True
            Exit For
         End If
      Next
   End Function

   ''' <summary>
   ''' Startup. The Static mainStarted makes the body run only once per process. Main sets the
   ''' logging and preview flags from the command line and checks the connection collection; then it
   ''' either opens the explorer, for an empty command line or a lone /Z or /Y, or passes the whole
   ''' command line to ParseParameters.ParseParms. WherePreAllocate(10) runs last in both cases.
   ''' </summary>
   Public Sub Main()
      Dim objMember As Object
      ' Reflection sets the public static DateTimePicker.MaxDateTime field to Date.MaxValue when
      ' the field exists. A new DateTimePicker is passed only because SetValue takes an instance
      ' argument, which a static field ignores.
      objMember = GetType(DateTimePicker).GetField("MaxDateTime", System.Reflection.BindingFlags.Public _
                                                   Or System.Reflection.BindingFlags.Static)
      If Not objMember Is Nothing Then
         objMember.SetValue(New DateTimePicker, Date.MaxValue)
      End If
      Dim e As String = ""
      Static mainStarted As Boolean = False
      If Not mainStarted Then
         mainStarted = True
         System.Threading.Thread.CurrentThread.Name = "ViewPointMain"
         ' Mono answers False here on every machine; there an X display is the desktop a user sees.
         appTaskVisible = Environment.UserInteractive OrElse Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY"))
         appCommandLine = Command().Trim
         e = appCommandLine
         Try
            ' /Z:Q turns logging on at once and is rewritten to /Z so the token checks below
            ' match; this step also upper-cases the whole command line held in e.
            If e.ToUpper.Contains("/Z:Q") Then
               gbDebugLogging = True
               SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
               e = e.ToUpper.Replace("/Z:Q", "/Z")
            End If

            ' The pattern matches /Z, in either case, only as a whole token: at the start followed
            ' by spaces, at the end after spaces, between spaces, or on its own. "/V:LIB/OBJ /Z"
            ' matches through the " /Z" at the end, while "/ZAP" does not match.
            If (UCase(Trim(Text.RegularExpressions.Regex.Match(e, "^/[Zz][ ]+|[ ]+/[Zz]$|[ ]+/[Zz][ ]+|^/[Zz]$").Groups.Item(0).Value)) = "/Z") Then
               ' If /Q is also present, logging is enabled silently; otherwise VerifyLogging
               ' decides, possibly by asking the user.
               If (UCase(Trim(Text.RegularExpressions.Regex.Match(e, "^/[Qq][ ]+|[ ]+/[Qq]$|[ ]+/[Qq][ ]+|^/Qq]$").Groups.Item(0).Value)) = "/Q") Then
                  gbDebugLogging = True
                  SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
               Else
                  VerifyLogging()
               End If
            End If
         Catch exc As Exception
            Dim logMsg As String = "Search for /Z switch failed: " & e
            DebugPrint(logMsg)
            logMsg = exc.Message
            DebugPrint(logMsg)
         End Try

         Try
            ' /Y is matched the same way and only sets gbPreviewFlag.
            If (UCase(Trim(Text.RegularExpressions.Regex.Match(e, "^/[Yy][ ]+|[ ]+/[Yy]$|[ ]+/[Yy][ ]+|^/[Yy]$").Groups.Item(0).Value)) = "/Y") Then gbPreviewFlag = True
         Catch exc As Exception
            Dim logMsg As String = "Search for /Y switch failed: " & e
            DebugPrint(logMsg)
            logMsg = exc.Message
            DebugPrint(logMsg)
         End Try

         Dim s As String, n As String, LastFixType As String
         Try
            ' The version lookups feed the log and the About box; failures here are ignored so
            ' startup can continue.
            GetCurrentVersion()
            GetClientAccessVersion()
            LastFixType = ""
            s = ""
            n = ""
            GetClientAccessFixLevel(LastFixType, s, n)
         Catch
         End Try

         ' A help request shows the switch list and closes the start form before any connection or
         ' main window is set up.
         If e.ToUpperInvariant.Contains("/?") Then
            ShowCommandLineSwitchHelp()
            frmStart.Close()
            Exit Sub
         End If

         'Make sure minimum information is set in the registry
         CheckViewpointGeneralRegKey()

         n = "Main: ViewPoint Command: [" & e & "]"
         DebugPrint(n)

         'delete the global sqlexeclayout.xml (for OLEDB)
         DeleteFile(GetTempDir() & "SQLExecLayout.xml")
         System.Windows.Forms.Application.DoEvents()
         n = "Main: initialize SEQUELconnections"
         DebugPrint(n)
         ' If ActiveConnections is Nothing at this point, the message names it an installation
         ' problem and startup stops.
         If ActiveConnections Is Nothing Then
            n = "ViewPoint has detected an incompatible DLL object. You should restart your computer." & ControlChars.Cr & _
            "If this does not resolve the issue then reinstall ViewPoint."
            s = "Incompatible DLL"
            safeMsgBox(n, MsgBoxStyle.Critical, s, Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
         End If

         'create the termination object
         TerminationIndicator = New cTerminator
         DebugPrint("Main: TerminationIndicator initialized")

         ' The shell progress object is attached only when there is a desktop to show it on.
         If appTaskVisible Then
            'show shell progress bar only if task is visible
            Progress = ActiveConnections.Progress
            DebugPrint("Main: after Progress = ActiveConnections.Progress")
         Else
            DebugPrint("Main: VP can't interact with the desktop")
         End If

         ' The connection collection is given the visibility flag, the raw command line and the
         ' logging flag.
         ActiveConnections.TaskVisible = appTaskVisible
         DebugPrint("Main: appTaskVisible = " & appTaskVisible)
         ActiveConnections.CommandLine = appCommandLine
         ActiveConnections.DebugLogging = gbDebugLogging

         ' Embedded CRLF and tab characters are removed so the command line compares cleanly with
         ' the Case values below.
         If InStr(e, vbCrLf) > 0 Then e = Replace(e, vbCrLf, "") & ""
         If InStr(e, vbTab) > 0 Then e = Replace(e, vbTab, "") & ""
         FieldQualifier = GetFileQualifier()

         ' Case Nothing matches an empty string, since VB compares strings with Nothing as empty.
         ' Only an exact /Z or /Y opens the explorer; a combination such as "/Z /Y" goes to
         ' ParseParms like any other switches.
         Select Case e.ToUpperInvariant
            'If we get no commandline or we just have an option for Z or Y then
            'show main form
            Case Nothing, "/Z", "/Y"
               ' GetRepoMode sets repository or host mode before the explorer initializes; the
               ' repository itself is initialized only after the explorer is shown.
               If GetRepoMode() Then
                  ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository
               Else
                  ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.host
               End If

               frmExplorer.InitializeForm()

               n = "Main: frmExplorer form initialized"
               DebugPrint(n)
               ' When a COM host window exists, the explorer is shown as its owned window.
               If ActiveConnections.COMFormWindow Is Nothing Then
                  frmExplorer.Show()
               Else
                  frmExplorer.Show(ActiveConnections.COMFormWindow)
               End If
               startupFormLoaded = False
               frmStart.Close()

               If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
                  frmExplorer.InitializeRepository()
               End If

            Case Else
               ParseParameters.ParseParms(e, False, Nothing, False, 0, Nothing, Nothing)

               n = String.Format("modViewPoint_Main: after call to ParseParms: {0}", e)
               DebugPrint(n)

               n = String.Format("modViewPoint_Main open forms: {0}", My.Application.OpenForms.Count)
               DebugPrint(n)
               ' Each form still open after ParseParms is logged by name.
               For Each frm As Form In My.Application.OpenForms
                  n = String.Format("    {0}", frm.Name)
                  DebugPrint(n)
               Next

               n = String.Format("modViewPoint_Main ActiveConnections: {0}", ActiveConnections.count)
               DebugPrint(n)

               ' The GALRINOR file name is cleared once its objects have been run.
               ParseParameters.tmpVPTfile = Nothing

         End Select
         ' The Where stack is allocated only here, at the end of the first Main run.
         WherePreAllocate(10)
      End If
   End Sub

   ''' <summary>
   ''' Prints on a PC printer. A nonzero COMFormHwnd makes the form a child of that window. When a
   ''' GALRINOR file is in use, the viewer gets PrintVPTobjects instead of PrintThisView.
   ''' </summary>
   Public Sub PCprintSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, _
                                    Optional ByRef noActionPrompt As Boolean = False, _
                                    Optional COMFormHwnd As Integer = 0)

      ' IsImportedObj starts True and is passed to PrinterIsInstalled; the branches below reuse
      ' the same variable for their full cursor resets.
      Dim IsImportedObj As Boolean = True
      If PrinterIsInstalled(IsImportedObj) Then
         Select Case newSEQUELobject.ObjectReturnType
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application
               Dim NewFrmViewer As New frmViewer
               CursorWait()
               newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
               NewFrmViewer.tmpViewObj = newSEQUELobject
               If Len(ParseParameters.galrinorFile) > 0 Then
                  NewFrmViewer.PrintVPTobjects = True
               Else
                  NewFrmViewer.PrintThisView = True
               End If
               If noActionPrompt Then
                  ' The prompt mode reaches the viewer as one of two strings, PrintNoDlg or
                  ' PrintWithDlg.
                  NewFrmViewer.sPrinterPrompt = "PrintNoDlg"
               Else
                  NewFrmViewer.sPrinterPrompt = "PrintWithDlg"
               End If
               NewFrmViewer.LoadForm()
               ' An Integer compared with Nothing is compared with 0, so only a nonzero handle
               ' reparents the form.
               If Not COMFormHwnd = Nothing Then SetParent(CInt(NewFrmViewer.Handle), COMFormHwnd)
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
               NewFrmViewer = Nothing
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
               Dim NewFrmSplFile As New frmSplFile
               CursorWait()
               newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
               NewFrmSplFile.tmpViewObj = newSEQUELobject
               NewFrmSplFile.PrintThisReport = True
               If noActionPrompt Then
                  NewFrmSplFile.sPrinterPrompt = "PrintNoDlg"
               Else
                  NewFrmSplFile.sPrinterPrompt = "PrintWithDlg"
               End If
               NewFrmSplFile.loadform()
               If Not COMFormHwnd = Nothing Then SetParent(CInt(NewFrmSplFile.Handle), COMFormHwnd)
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
               NewFrmSplFile = Nothing
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
               ' Same license-type guard as in the email and display routines.
               If LastCrystalType <> 0 And LastCrystalType <> newSEQUELobject.SEQUELconnection.ClientRWLicenseType Then
                  Dim tmp As Boolean = False
                  ShowProcessing(tmp, 0, 0)
                  IsImportedObj = True
                  CursorReset(IsImportedObj)
                  Dim mstr As String = "User must restart ViewPoint to save Client Reports using a different license type."
                  DebugPrint(mstr)
                  MessageBox.Show("You must restart ViewPoint to save Client Reports using a different license type.", "ViewPoint", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Else
                  LastCrystalType = newSEQUELobject.SEQUELconnection.ClientRWLicenseType
                  Dim mstr As String = CroViewerVersion(newSEQUELobject)
                  Select Case mstr
                     Case "11"
                        Dim crxFrm As frmCrystal1 = NewFrmCrystal1()
                        ' If the viewer cannot be built, the routine jumps to L3 at the very end,
                        ' skipping SaveRecent and every cursor reset.
                        If crxFrm Is Nothing Then GoTo L3
                        newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject

                        crxFrm.ascobject = newSEQUELobject
                        Dim showPrintDialog = Not noActionPrompt
                        If Not COMFormHwnd = Nothing Then SetParent(CInt(crxFrm.Handle), COMFormHwnd)
                        crxFrm.PCReportPrint(showPrintDialog)
                        crxFrm = Nothing
                     Case "2008"
                        Dim crxFrm As frmCrystal2 = NewFrmCrystal2()
                        If crxFrm Is Nothing Then GoTo L3
                        newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject

                        crxFrm.ascobject = newSEQUELobject
                        Dim showPrintDialog As Boolean = Not noActionPrompt
                        If Not COMFormHwnd = Nothing Then SetParent(CInt(crxFrm.Handle), COMFormHwnd)
                        crxFrm.PCReportPrint(showPrintDialog)
                        crxFrm = Nothing
                  End Select
               End If
               ' Unless L3 was taken, this runs for client reports whether or not the guard
               ' refused, so the object is recorded either way.
               SaveRecent(newSEQUELobject, 0, False)
               IsImportedObj = True
               CursorReset(IsImportedObj)
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
               Dim NewFrmPrintCT As New frmPrintCT
               newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
               NewFrmPrintCT.ascobject = newSEQUELobject
               Dim showPrintDialog As Boolean = Not noActionPrompt
               NewFrmPrintCT.LoadForm()
               If Not COMFormHwnd = Nothing Then SetParent(CInt(NewFrmPrintCT.Handle), COMFormHwnd)
               NewFrmPrintCT.PCTablePrint(showPrintDialog)
               SaveRecent(newSEQUELobject, 0, False)
               IsImportedObj = True
               CursorReset(IsImportedObj)
               NewFrmPrintCT = Nothing
            Case Else
               Dim sMsg As String = "ViewPoint can't print this type of object"
               safeMsgBox(sMsg, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
               IsImportedObj = True
               CursorReset(IsImportedObj)
         End Select
      End If
      ' One plain CursorReset after the Select. For views and host reports it removes the
      ' CursorWait level added above, and when no printer is installed it is the only reset
      ' performed.
      IsImportedObj = False
      CursorReset(IsImportedObj)
L3:
   End Sub

   ''' <summary>
   ''' Saves results to a PC file. Unless noActionPrompt is set, each supported type first asks for
   ''' a file through promptPCsave; then it raises the wait cursor, shows progress when the
   ''' finish-time estimate exceeds 1, and exports through the matching form. Any exception is
   ''' logged and followed by clearing progress and all cursor nesting.
   ''' </summary>
   Public Sub PCsaveSEQUELobject(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, Optional ByRef noActionPrompt As Boolean = False, Optional ByRef pFrm As Windows.Forms.Form = Nothing)
      DebugPrint("modViewPoint_PCsaveSEQUELobject - 1")
      Try
         If newSEQUELobject Is Nothing Then
            DebugPrint("modViewPoint_PCsaveSEQUELobject - newSEQUELobject IS NOTHING")
         Else
            DebugPrint("modViewPoint_PCsaveSEQUELobject - newSEQUELobject is set")
         End If

         If String.IsNullOrEmpty(newSEQUELobject.PCFileName) Then
            DebugPrint("PCsaveSEQUELobject - no filename specified for view results")
         End If

         DebugPrint("modViewPoint_PCsaveSEQUELobject - before case statement")
         DebugPrint("modViewPoint_PCsaveSEQUELobject - newSEQUELobject.ObjectReturnType = " & newSEQUELobject.ObjectReturnType)
         Select Case newSEQUELobject.ObjectReturnType
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.View, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Table, SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Application
               DebugPrint("modViewPoint_PCsaveSEQUELobject - object return type is View, Table, or Application")
               ' Views, tables and applications run with ObjectAction PCSave through frmPCsave;
               ' host reports instead run with RunObject and SaveThisReport.
               Dim newFrmPCsave As New frmPCsave
               DebugPrint("modViewPoint_PCsaveSEQUELobject - After frmPCsave created")

               If Not noActionPrompt Then
                  ' promptPCsave returns False when the dialog is cancelled; this branch then
                  ' clears progress and all cursor nesting before leaving.
                  If Not promptPCsave(newSEQUELobject, Nothing) Then
                     Dim lcntr As Integer = 0
                     ShowProcessing(False, lcntr, 0)
                     CursorReset(True)
                     Exit Sub
                  End If
               End If
               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before ShowProcessing")


               CursorWait()
               If newSEQUELobject.ObjectRunTime_Finish > 1 Then
                  With newSEQUELobject
                     ShowProcessing(True, .ObjectRunTime_Finish, 0)
                  End With
               End If

               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before setting ObjectAction to PCSave")
               newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.PCSave
               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before setting newFrmPCsave.tmpObject")
               newFrmPCsave.tmpObject = newSEQUELobject
               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before newFrmPCsave.loadForm")
               newFrmPCsave.loadForm()
               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before SaveRecent")
               SaveRecent(newSEQUELobject, 0, False)
               DebugPrint("modViewPoint_PCsaveSEQUELobject - Before newSEQUELobject.Run")
               newSEQUELobject.Run(0, False)
               DebugPrint("modViewPoint_PCsaveSEQUELobject - After newSEQUELobject.Run")

            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
               Dim newFrmSplFile As New frmSplFile
               If Not noActionPrompt Then
                  ' A cancelled host-report save jumps to L5, which only releases the form
                  ' reference.
                  If Not promptPCsave(newSEQUELobject, Nothing) Then GoTo L5
               End If
               CursorWait()
               newSEQUELobject.ObjectAction = SEQUEL.Data.SEQUELobject.ObjectActionEnum.RunObject
               newFrmSplFile.tmpViewObj = newSEQUELobject
               newFrmSplFile.SaveThisReport = True
               newFrmSplFile.loadform()
               SaveRecent(newSEQUELobject, 0, False)
               newSEQUELobject.Run(0, False)
L5:
               newFrmSplFile = Nothing
            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
               If Not noActionPrompt Then
                  If Not promptPCsave(newSEQUELobject, Nothing) Then
                     CursorReset(True)
                     Exit Sub
                  End If
               End If

               CursorWait()
               If newSEQUELobject.ObjectRunTime_Finish > 1 Then
                  With newSEQUELobject
                     ShowProcessing(True, .ObjectRunTime_Finish, 0)
                  End With
               End If
               If LastCrystalType <> 0 And LastCrystalType <> newSEQUELobject.SEQUELconnection.ClientRWLicenseType Then
                  Dim tmp As Boolean = False
                  ShowProcessing(tmp, 0, 0)

                  CursorReset(True)
                  Dim mstr As String = "User must restart ViewPoint to save Client Reports using a different license type."
                  DebugPrint(mstr)
                  MessageBox.Show("You must restart ViewPoint to save Client Reports using a different license type.", "ViewPoint", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Else
                  LastCrystalType = newSEQUELobject.SEQUELconnection.ClientRWLicenseType
                  ' UserBased licenses always use frmCrystal1. Named and None go through
                  ' CroViewerVersion, so older objects can still use frmCrystal2, and any other
                  ' license type goes straight to L4 without exporting.
                  Select Case newSEQUELobject.SEQUELconnection.ClientRWLicenseType
                     Case SEQUEL.Data.ClientRWLicenseType.UserBased
                        Dim crxFrm As frmCrystal1 = NewFrmCrystal1()
                        If crxFrm Is Nothing Then GoTo L4
                        crxFrm.ascobject = newSEQUELobject
                        crxFrm.loadForm()
                        SaveRecent(newSEQUELobject, 0, False)
                        crxFrm.PCReportExport(newSEQUELobject.PCFileName, newSEQUELobject.PCFileTypeStr)
                        crxFrm = Nothing
                        ' The object's temporary files are removed after each export.
                        newSEQUELobject.CleanUpTempFiles()

                     Case SEQUEL.Data.ClientRWLicenseType.Named, SEQUEL.Data.ClientRWLicenseType.None
                        'include 2008 for older objects
                        Select Case CroViewerVersion(newSEQUELobject)
                           Case "11"
                              Dim crxFrm As frmCrystal1 = NewFrmCrystal1()
                              crxFrm.ascobject = newSEQUELobject
                              crxFrm.loadForm()
                              SaveRecent(newSEQUELobject, 0, False)
                              crxFrm.PCReportExport(newSEQUELobject.PCFileName, newSEQUELobject.PCFileTypeStr)
                              newSEQUELobject.CleanUpTempFiles()
                           Case "2008"
                              Dim crxFrm As frmCrystal2 = NewFrmCrystal2()
                              crxFrm.ascobject = newSEQUELobject
                              crxFrm.loadForm()
                              SaveRecent(newSEQUELobject, 0, False)
                              crxFrm.PCReportExport(newSEQUELobject.PCFileName, newSEQUELobject.PCFileTypeStr)
                              newSEQUELobject.CleanUpTempFiles()
                        End Select
                     Case Else
                        GoTo L4
                  End Select
               End If

            Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
               Dim newFrmPrintCT As New frmPrintCT

               If Not noActionPrompt Then
                  If Not promptPCsave(newSEQUELobject, Nothing) Then
                     CursorReset(True)
                     Exit Sub
                  End If
               End If
               CursorWait()
               If newSEQUELobject.ObjectRunTime_Finish > 1 Then
                  With newSEQUELobject
                     ShowProcessing(True, .ObjectRunTime_Finish, 0)
                  End With
               End If
               newFrmPrintCT.ascobject = newSEQUELobject
               newFrmPrintCT.LoadForm()
               SaveRecent(newSEQUELobject, 0, False)
               newFrmPrintCT.PCTableExport(newSEQUELobject.PCFileName, newSEQUELobject.PCFileTypeStr)
               newFrmPrintCT = Nothing
            Case Else
               ShowProcessing(False, 0, 0)
               Dim Str As String = "ViewPoint can't save this type of object"

               safeMsgBox(Str, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
         End Select
L4:
      Catch ex As Exception
         Dim logMsg As String = "Error in modViewPoint_PCsaveSEQUELobject."
         DebugPrint(logMsg)
         logMsg = ex.Message
         DebugPrint(logMsg)
         ShowProcessing(False, 0, 0)
         CursorReset(True)
      End Try
   End Sub

   ''' <summary>
   ''' Shows a SaveFileDialog for an object. On OK it stores the chosen path in PCFileName and the
   ''' matching format code in PCFileTypeStr, then records the chosen description as the last save
   ''' type for the object's section; on cancel it returns False. Host reports offer two formats,
   ''' client reports six and client tables three; all other types use the object's own format names
   ''' and descriptions, cloned so the object's arrays are not changed.
   ''' </summary>
   Public Function promptPCsave(ByRef saveObject As SEQUEL.Data.SEQUELobject, Optional ByRef pFrm As Windows.Forms.Form = Nothing) As Boolean
      Dim vTF() As String, vFmts() As String, i As Short, strFilter As String = ""
      Dim strExt As String = "", strType As String = "", defType As Short = 1, strLastSaveType As String = ""
      Dim strSectionName As String = ""
      promptPCsave = True
      ShowProcessing(False, 0, 0)
      Select Case saveObject.ObjectReturnType
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport
            DebugPrint("modViewPoint_promptPCsave - HostReport")
            ReDim vTF(1), vFmts(1)
            vTF(0) = "*RTF"
            vFmts(0) = "Rich text (*.rtf)"
            vTF(1) = "*TEXT"
            vFmts(1) = "Text only (*.txt)"
            strSectionName = "SaveAsTypeRptPC"
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientReport
            DebugPrint("modViewPoint_promptPCsave - ClientReport")
            ReDim vTF(5), vFmts(5)
            vTF(0) = "*HTML"
            vFmts(0) = "HTML (*.html)"
            vTF(1) = "*PDF"
            vFmts(1) = "Adobe PDF (*.pdf)"
            vTF(2) = "*RTF"
            vFmts(2) = "Rich text (*.rtf)"
            vTF(3) = "*TEXT"
            vFmts(3) = "Text only (*.txt)"
            vTF(4) = "*XLS"
            vFmts(4) = "EXCEL (*.xls)"
            vTF(5) = "*RPT"
            vFmts(5) = "Crystal Report (*.rpt)"
            strSectionName = "SaveAsTypeCRptPC"
         Case SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable
            DebugPrint("modViewPoint_promptPCsave - ClientTable")
            ReDim vTF(2), vFmts(2)
            vTF(0) = "*HTML"
            vFmts(0) = "HTML (*.html)"
            vTF(1) = "*XLS"
            vFmts(1) = "EXCEL (*.xls)"
            vTF(2) = "*VPC"
            vFmts(2) = "Client Table (*.vpc)"
            strSectionName = "SaveAsTypeCTblPC"
         Case Else
            DebugPrint("modViewPoint_promptPCsave - Other")
            vTF = CType(saveObject.GetPCFormatNames.Clone, String())
            DebugPrint("modViewPoint_promptPCsave - after GetPCFormatNames")
            vFmts = CType(saveObject.GetPCFormatDesc.Clone, String())
            DebugPrint("modViewPoint_promptPCsave - after GetPCFormatDesc")
            strSectionName = "SaveAsType"
      End Select
      ' Each return type remembers its last choice under its own section name, so, for example,
      ' client reports and views keep separate defaults.
      strLastSaveType = GetLastSaveAsType(strSectionName)
      DebugPrint(String.Format("modViewPoint_promptPCsave: {0} = {1}", strSectionName, strLastSaveType))
      Dim CMDialog As New System.Windows.Forms.SaveFileDialog
      strFilter = ""
      With CMDialog
         .OverwritePrompt = True
         .CheckPathExists = True
         .AddExtension = True
         .RestoreDirectory = True
         For i = 0 To UBound(vTF)
            Try
               If Not String.IsNullOrEmpty(vFmts(i).Trim) Then
                  Dim filterValue As String = vFmts(i)
                  ' The dialog's Filter uses | to separate entries, so any | in a description is
                  ' rewritten as [Pipe] before use.
                  If filterValue.Contains("|") Then filterValue = filterValue.Replace("|", "[Pipe]")
                  strType = GetTypeExt(filterValue)
                  If strLastSaveType = filterValue Then
                     ' FilterIndex is 1-based while the arrays are 0-based, hence i + 1: for a
                     ' client report last saved as "Adobe PDF (*.pdf)", i = 1 gives FilterIndex 2.
                     defType = CShort(i + 1)
                     strExt = strType
                  End If
                  If String.IsNullOrEmpty(strType) Then
                     strType = "*.*"
                  Else
                     ' The filter pattern is * plus the extension from GetTypeExt, or *.* when
                     ' there is none. Each entry is "description|pattern", and entries are joined
                     ' by |.
                     strType = "*" & strType
                  End If
                  If Not String.IsNullOrEmpty(strFilter) Then strFilter &= "|"
                  strFilter = String.Format("{0}{1}|{2}", strFilter, filterValue, strType)
               End If
            Catch ex As Exception
               Dim logMsg As String = "Error encountered in promptPCsave"
               DebugPrint(logMsg)
               logMsg = ex.Message
               DebugPrint(logMsg)
            End Try
         Next i

         If String.IsNullOrEmpty(strExt) Then
            strExt = GetTypeExt(vFmts(0))
         End If

         Try
            ' The filter, default index and suggested file name are applied only when at least two
            ' formats exist; with a single format the dialog opens with its defaults.
            If UBound(vTF) > 0 Then
               .Filter = strFilter
               .FilterIndex = defType
               If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.host Then
                  ' Host mode suggests the object name; repository mode suggests the repository
                  ' file name without extension.
                  .FileName = saveObject.ObjectName
               Else
                  .FileName = CStr(saveObject.RepositoryFileNameNoExt)
               End If
            End If
         Catch ex As Exception
            DebugPrint(String.Format("modViewPoint_promptPCSave error: {0}{1}Filter={2}", ex.Message, vbCrLf, strFilter))
         End Try

         If .ShowDialog(ActiveConnections.COMFormWindow) <> DialogResult.OK Then
            If ActiveConnections.COMFormHwnd Then
               SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
            End If
            promptPCsave = False
         Else
            If ActiveConnections.COMFormHwnd Then
               SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
            End If

            saveObject.PCFileName = Trim(.FileName)
            ' Converts the 1-based filter index back to 0-based to read the format code of the
            ' selected filter.
            saveObject.PCFileTypeStr = vTF(.FilterIndex - 1)
            strExt = GetTypeExt(vFmts(.FilterIndex - 1))
            If Not String.IsNullOrEmpty(strExt) Then
               Dim nExtSize As Short = CShort(strExt.Length)
               ' Left padding with spaces lets Right take nExtSize characters even from a shorter
               ' name. Example: name out with extension .pdf compares " out" with ".pdf", fails,
               ' and becomes out.pdf; Report.PDF already matches case-insensitively and is kept as
               ' is.
               If StrComp(Right(Space(nExtSize) & saveObject.PCFileName, nExtSize), strExt, CompareMethod.Text) <> 0 Then
                  saveObject.PCFileName = saveObject.PCFileName & strExt
               End If
            End If
            SaveLastSaveAsType(strSectionName, vFmts(.FilterIndex - 1))
         End If
      End With
   End Function

   Public Function removeEditing(ByRef Str As String) As String
      'any string enclosed in {} gets removed
      'allows user to enter remarks in viewpoint.galrinor
      Return SEQUEL.Common.Utilities.Utility.RemoveEditing(Str)
   End Function


   ''' <summary>
   ''' Opens frmSchedule for an object in one of two modes. Robot mode applies when the object's
   ''' connection reports the robot scheduler installed, returning its command library, and the
   ''' system's SEQUEL version is above "08.07.000087"; otherwise the standard date and time fields
   ''' are used. Afterwards the calling form's schedule check box, run option and output queue box
   ''' are set from the object's SchedDate.
   ''' </summary>
   Public Sub ScheduleIt(frmScheduleMe As IScheduleForm, tmpViewObj As SEQUEL.Data.SEQUELobject, Optional bSwitchToBatch As Boolean = False, Optional bOutqEnable As Boolean = False)
      Dim bRobot As Boolean
      Dim ObjConnect As SEQUEL.Data.SEQUELconnection
      Dim rbtCmdLib As String
      Dim mstr As String
      Try
         ObjConnect = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")
         rbtCmdLib = ""
         ' Any exception during the check leaves bRobot at its default False, so the dialog opens
         ' in standard mode.
         bRobot = tmpViewObj.SEQUELconnection.RobotScheduleInstalled(rbtCmdLib)
         If bRobot Then
            bRobot = (ObjConnect.SEQUELVersion > "08.07.000087")
         End If
      Catch ex As Exception
         mstr = String.Format("modViewPoint_ScheduleIt error: {0}", ex.Message)
         DebugPrint(mstr)
      End Try

      frmSchedule.tmpViewObject = tmpViewObj
      If bRobot Then
         Try
            mstr = "modViewPoint_ScheduleIt: Robot mode"
            DebugPrint(mstr)
            ' Robot mode sets SchedDate to "*ROBOT", so the check box below always ends up checked
            ' after a robot scheduling dialog.
            tmpViewObj.SchedDate = "*ROBOT"
            tmpViewObj.RobotSchedCmdLib = rbtCmdLib
            With frmSchedule
               .Frame1.Enabled = False
               .Frame2.Enabled = False
               .Frame3.Enabled = False
               .DTPickDate1.Enabled = False
               .DTPickTime1.Enabled = False
               .chkRetain.Enabled = False
               .cboRecovery.Enabled = False
               .txtRbtDesc.Enabled = True
               .txtRbtName.Enabled = True
               .grpRbtDays.Enabled = True
               .grpRbtTimes.Enabled = True
               .tabSchedule.SelectedTab = .TabPage2
               .InitSchedule()
               .ShowDialog()
            End With
         Catch ex As Exception
            mstr = String.Format("modViewPoint_ScheduleIt Robot error: {0}", ex.Message)
            DebugPrint(mstr)
         End Try
      Else
         Try
            mstr = "modViewPoint_ScheduleIt: IBM mode"
            DebugPrint(mstr)
            With frmSchedule
               .Frame1.Enabled = True
               .Frame2.Enabled = True
               .Frame3.Enabled = True
               .DTPickDate1.Enabled = True
               .DTPickTime1.Enabled = True
               .chkRetain.Enabled = True
               .cboRecovery.Enabled = True
               .txtRbtDesc.Enabled = False
               .txtRbtName.Enabled = False
               .grpRbtDays.Enabled = False
               .grpRbtTimes.Enabled = False
               .tabSchedule.SelectedTab = .TabPage1
               .ShowDialog()
            End With
         Catch ex As Exception
            mstr = String.Format("modViewPoint_ScheduleIt IBM error: {0}", ex.Message)
            DebugPrint(mstr)
         End Try
      End If

      With frmScheduleMe
         ' The run counts as scheduled when SchedDate is anything other than *CURRENT; Tag keeps
         ' that starting state.
         .chkSchedule.Checked = (tmpViewObj.SchedDate <> "*CURRENT")
         .chkSchedule.Tag = .chkSchedule.Checked
         'run batchoption button if schedule option is checked
         If .chkSchedule.Checked Then
            If bSwitchToBatch Then
               Try
                  ._optRun_0.Checked = True
               Catch ex As Exception
                  mstr = String.Format("modViewPoint_ScheduleIt schedule error: {0}", ex.Message)
                  DebugPrint(mstr)
               End Try
            End If
            .chkSchedule.Enabled = True
            .chkSchedule.Visible = True
         End If
         ' The output queue box is enabled when the run is not scheduled, or when the object runs
         ' an SQL statement longer than 290 characters.
         If bOutqEnable Then .cboOutq.Enabled = Not .chkSchedule.Checked OrElse (tmpViewObj.RunUsingSQL AndAlso tmpViewObj.sqlStmt.Length > 290)
      End With
   End Sub

   ''' <summary>
   ''' Scheduling is off in repository mode, and in host mode when the user's DisableScheduling
   ''' registry value is "Y". A missing key makes OpenSubKey return Nothing, the GetValue call then
   ''' throws and is swallowed, and the default "N" leaves scheduling allowed; a missing value gives
   ''' an empty string with the same result.
   ''' </summary>
   Public Function SchedulingAllowed() As Boolean
      Dim strScheduling As String = "N"
      Try
         strScheduling = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("DisableScheduling"))
      Catch ex As Exception
      End Try
      If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
         SchedulingAllowed = False
      Else
         SchedulingAllowed = (strScheduling <> "Y")
      End If
   End Function


   ''' <summary>
   ''' Stores the current activity text and, when debug logging is on, writes it after the top Where
   ''' entry padded or cut to 28 characters. Example: with WhereNow "Main" and text "loading", the
   ''' line is "Main:" padded with spaces to 28 characters, followed by "loading.".
   ''' </summary>
   Public Sub SetWhat(ByVal sText As String)
      sWhat = sText
      If gbDebugLogging Then
         Dim mstr As String = Left(String.Format("{0}:{1}", WhereNow, Space(28)), 28)
         mstr = String.Format("{0}{1}.", mstr, sWhat)
         DebugPrint(mstr)
      End If
   End Sub


   Public sWhat As String      ' allows module to say what its doing in an debug trapped error message
   ''' <summary>
   ''' Stack used by WherePush and WherePop. Index 0 is never written because WherePush increments
   ''' before storing, so entries live at 1 through WhereLastItem.
   ''' </summary>
   Public Where() As String    ' where this routine stores its tracks
   ''' <summary>
   ''' Highest usable index of Where, not its element count.
   ''' </summary>
   Public WhereSize As Short   ' what is the size of where
   Public WhereLastItem As Short ' what is the last item

   Public Structure VP_SCRIPT
      Dim Type As String
      Dim command_Renamed As String
   End Structure

   Public aScriptLine() As VP_SCRIPT


   'This code allows the proper sizing of a form or dataview object.
   'The location string holds left, top, width and height in twips.
   Public Sub SetWindowLoc(ByRef frm As Windows.Forms.Form, ByVal sLocStr As String, Optional ByVal frmCTG As String = "n/a")
      ' Reads up to four comma-separated numbers in the order left, top, width, height. If fewer
      ' than four are present nothing is applied, and a value that cannot be converted ends the
      ' routine silently through zz.
      Dim y As Integer
      Dim frmTop As Single, frmLeft As Single, frmHeight As Single, frmWidth As Single

      y = InStr(1, sLocStr, ",") - 1
      On Error GoTo zz
      If y < 0 Then y = Len(sLocStr)
      frmLeft = CSng(Left(sLocStr, y))
      sLocStr = Mid(sLocStr, y + 2)
      If sLocStr <> Nothing Then
         y = InStr(1, sLocStr, ",") - 1
         If y < 0 Then y = Len(sLocStr)
         frmTop = CSng(Left(sLocStr, y))
         sLocStr = Mid(sLocStr, y + 2)
         If sLocStr <> Nothing Then
            y = InStr(1, sLocStr, ",") - 1
            If y < 0 Then y = Len(sLocStr)
            frmWidth = CSng(Left(sLocStr, y))
            sLocStr = Mid(sLocStr, y + 2)
            If sLocStr <> Nothing Then
               y = InStr(1, sLocStr, ",") - 1
               If y < 0 Then y = Len(sLocStr)
               frmHeight = CSng(Left(sLocStr, y))
               ' All four values zero means the form is maximized.
               If frmLeft + frmTop + frmWidth + frmHeight = 0 Then
                  frm.WindowState = FormWindowState.Maximized
               Else
                  If frmCTG <> "CTG" Then
                     ' Twips become pixels by dividing by 15, the ratio at 96 DPI:
                     ' "1500,1500,9000,6000" gives bounds 100, 100, 600, 400.
                     frm.SetBounds(CInt(frmLeft / 15), CInt(frmTop / 15), CInt(frmWidth / 15), CInt(frmHeight / 15))
                  Else
                     ' In CTG mode, a width or height below 50 after the division is taken to mean
                     ' the values are already pixels: "100,100,600,400" gives 600 / 15 = 40, so
                     ' the values are used unchanged.
                     If (frmWidth / 15) < 50 Or (frmHeight / 15) < 50 Then
                        frm.SetBounds(CInt(frmLeft), CInt(frmTop), CInt(frmWidth), CInt(frmHeight))
                     Else
                        frm.SetBounds(CInt(frmLeft / 15), CInt(frmTop / 15), CInt(frmWidth / 15), CInt(frmHeight / 15))
                     End If
                  End If
               End If
            End If
         End If
      End If
zz:
   End Sub


   ''' <summary>
   ''' With sOp "SET", in any case, reads the grid's print settings and returns sXML with them
   ''' appended as "|PHdr=...|PHdrHt=...|...|PLndscp=...|", where PLndscp carries RepeatFrozenRows.
   ''' Any other sOp parses sXML back into the grid and returns Nothing.
   ''' </summary>
   Public Function SharpGridPrintSettings(ByVal sOp As String, ByRef grdView As AxMidaVan.AxSGGrid, ByVal sXML As String) As String
      Dim X As Long, y As Long
      Dim obj As MidaVan.IsgPrintSettings
      obj = grdView.PrintSettings
      Dim str As Text.StringBuilder
      If UCase(sOp) = "SET" Then
         str = New Text.StringBuilder
         str.Append(String.Format("|PHdr={0}|PHdrHt={1}", obj.HeaderText, obj.HeaderHeight))
         str.Append(String.Format("|PFter={0}|PFtrHt={1}", obj.FooterText, obj.FooterHeight))
         str.Append(String.Format("|PTrnslt={0}|PMgnL={1}", obj.TranslateColors, obj.MarginLeft))
         str.Append(String.Format("|PMgnR={0}|PMgnT={1}", obj.MarginRight, obj.MarginTop))
         str.Append(String.Format("|PMgnB={0}|PLndscp={1}|", obj.MarginBottom, obj.RepeatFrozenRows))
         Dim mstr As String
         mstr = String.Format("PrintSettings={0}", str.ToString())
         DebugPrint(mstr)
         SharpGridPrintSettings = sXML & str.ToString

      Else
         SharpGridPrintSettings = Nothing
         Dim mstr As String = String.Format("PrintSettings={0}", sXML)
         DebugPrint(mstr)
         ' Parsing ignores the key names and reads values by position, each from the next "=" to
         ' the following "|". The parse order must therefore match the SET order exactly, the
         ' settings text must hold the first "=" in sXML, and a header or footer text containing |
         ' or = shifts every later value.
         X = InStr(1, sXML, "=", CompareMethod.Text)
         If X > 0 Then
            y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
            If y > 0 Then
               obj.HeaderText = Mid(sXML, X + 1, y - X - 1)
            End If
            X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
            If X > 0 Then
               y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
               If y > 0 Then
                  obj.HeaderHeight = CInt(Mid(sXML, X + 1, y - X - 1))
               End If
               X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
               If X > 0 Then
                  y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                  If y > 0 Then
                     obj.FooterText = Mid(sXML, X + 1, y - X - 1)
                  End If
                  X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                  If X > 0 Then
                     y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                     If y > 0 Then
                        obj.FooterHeight = CInt(Mid(sXML, X + 1, y - X - 1))
                     End If
                     X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                     If X > 0 Then
                        y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                        If y > 0 Then
                           obj.TranslateColors = CBool(Mid(sXML, X + 1, y - X - 1))
                        End If
                        X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                        If X > 0 Then
                           y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                           If y > 0 Then
                              obj.MarginLeft = CInt(Mid(sXML, X + 1, y - X - 1))
                           End If
                           X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                           If X > 0 Then
                              y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                              If y > 0 Then
                                 obj.MarginRight = CInt(Mid(sXML, X + 1, y - X - 1))
                              End If
                              X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                              If X > 0 Then
                                 y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                                 If y > 0 Then
                                    obj.MarginTop = CInt(Mid(sXML, X + 1, y - X - 1))
                                 End If
                                 X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                                 If X > 0 Then
                                    y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                                    If y > 0 Then
                                       obj.MarginBottom = CInt(Mid(sXML, X + 1, y - X - 1))
                                    End If
                                    X = InStr(CInt(y), sXML, "=", CompareMethod.Text)
                                    If X > 0 Then
                                       y = InStr(CInt(X), sXML, "|", CompareMethod.Text)
                                       If y > 0 Then
                                          obj.RepeatFrozenRows = CBool(Mid(sXML, X + 1, y - X - 1))
                                       End If
                                    End If
                                 End If
                              End If
                           End If
                        End If
                     End If
                  End If
               End If
            End If
         End If
      End If
      obj = Nothing
   End Function

   Public Sub ShowClientAccessADOmsg()
      Dim LogMsg As String
      LogMsg = "You should have Client Access version V5R3 service level SI30707 or higher to use this feature."
      safeMsgBox(LogMsg, MsgBoxStyle.Exclamation, "Client Access Version", Nothing, Nothing, Enum_msgType.ErrorMsg)
   End Sub

   ''' <summary>
   ''' Builds the switch list with tabs lining up the descriptions and shows it with a help button.
   ''' </summary>
   Public Sub ShowCommandLineSwitchHelp()
      Dim msg As New Text.StringBuilder()
      msg.Append(String.Format("Command Line Switch Help{0}{0}", vbCrLf))

      msg.Append(String.Format("/G:path/file {0}{0}runs a galrinor file{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/V:[[system/]library/]object {0}Sequel object to process{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/T:ttttt {0}{0}{0}Sets the title for a displayed object{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/E:address,[subject],[msg] {0}Email results{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/I:(Printer) {0}{0}Prints results to PC printer{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/D:path {0}{0}{0}Creates a file on the PC{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/A:{0}{0}{0}Prints results to System i printer{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/B:[/ifs path]/docname {0}Creates a document in the IFS{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/B:[lib/]file[(mbr)] {0}{0}Creates a physical file on the System i{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/0:[yes/no] {0}{0}Overwrite files in existing file on System i{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/R:# {0}{0}{0}Set the maximum number of records to process{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/F:fffff {0}{0}{0}Sets the filetype of an outfile (*XLS, *HTM, *CSV){1}", vbTab, vbCrLf))
      msg.Append(String.Format("/Q[N/0/1/2/3/Y] {0}{0}Sets quiet mode level{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/Setvar((variable value)) {0}Pass variable values to SEQUEL{1}", vbTab, vbCrLf))
      msg.Append(String.Format("/? {0}{0}{0}Show list of command line switches{1}{2}", vbTab, vbCrLf, vbCrLf))


      msg.Append(String.Format("Example - /V:systemi/sequelex/custlist /D:c:\test.xls{0}", vbCrLf))
      msg.Append("sends results of SEQUEL view custlist to the pc as test.xls")
      safeMsgBox(msg.ToString, MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxHelp, "ViewPoint Command Line Switches", Nothing, 98, Enum_msgType.StatusMsg)
   End Sub

   ''' <summary>
   ''' Shows or logs a host error, and always sets ExitCode to ErrorOccurred. Messages are shown
   ''' only when msgLevel is below 3 and the task is visible; otherwise they are written to the log.
   ''' A nine-character numeric status is treated as a job-log marker and opens the full job log. A
   ''' longer status with digits in positions 13-21 opens the first-level log for that marker, using
   ''' the text from position 22 as the message. Anything else is shown as a plain message.
   ''' </summary>
   Public Sub ShowErrorMessage(ByRef MsgStructure As String, ByRef sSystem As String, Optional ByRef parentForm As Windows.Forms.Form = Nothing, Optional ByRef CanIgnore As Boolean = False)
      Dim Status As String
      Dim Lgth As Short
      Dim LogMsg As String
      ExitCode = ExitCodeEnum.ErrorOccurred
      If msgLevel < 3 And appTaskVisible Then
         Status = MsgStructure
         Lgth = CShort(Len(Status))
         If Lgth = 9 And IsNumeric(Status) Then
            'Ending with *DELETE or *HOLD or *FULL
            frmJobLog.ShowJoblog(sSystem, Status, Enum_LogType.FullLog, False, parentForm, "", CanIgnore)
            ' ShowJoblog returns while the log form is still open, so this loop waits until it
            ' reports it is done, pumping messages with DoEvents so the form stays responsive.
            Do While frmJobLog.ShowingJobLog
               Sleep(1)
               Windows.Forms.Application.DoEvents()
            Loop
         ElseIf Lgth > 22 And IsNumeric(Mid(Status & Space(22), 13, 9)) Then
            'Display failure
            frmJobLog.ShowJoblog(sSystem, Mid(Status, 13, 9), Enum_LogType.FirstLevel, False, parentForm, Mid(Status, 22), CanIgnore)
            Do While frmJobLog.ShowingJobLog
               Sleep(1)
               Windows.Forms.Application.DoEvents()
            Loop
         Else
            'Then stand alone anything else
            safeMsgBox(MsgStructure, MsgBoxStyle.Exclamation, "ViewPoint Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
         End If
      Else
         LogMsg = String.Format("ShowErrorMessage: {0} - {1}", sSystem, MsgStructure)
         DebugPrint(LogMsg)

      End If
   End Sub

   ''' <summary>
   ''' Context IDs of 0 or less are replaced by 1, and because the parameter is ByRef the caller's
   ''' variable changes too. The listed IDs open cro.chm at that topic; all others open
   ''' ViewPoint.chm.
   ''' </summary>
   Public Sub ShowHelp(ByRef HelpContextID As Integer)
      Dim sFile As String = "ViewPoint"
      DebugPrint("modViewPoint_ShowHelp - Context ID=" & HelpContextID.ToString)

      If HelpContextID <= 0 Then HelpContextID = 1

      Select Case HelpContextID
         Case 14, 47, 70, 130, 131, 3583
            sFile = "cro.chm"
         Case Else
            sFile = "ViewPoint.chm"
      End Select

      Help.ShowHelp(Nothing, sFile, HelpNavigator.TopicId, HelpContextID.ToString)
   End Sub

   ''' <summary>
   ''' Clears progress and all cursor nesting, then, when msgLevel is below 3, asks whether to open
   ''' the full job log. A job marker starting with V loses that letter and is used only if the rest
   ''' is numeric: V000123 becomes 000123, while a non-numeric marker opens the log with no marker.
   ''' </summary>
   Public Sub ShowJobLogMessage(ByRef sMsg As String, ByRef sSystem As String, Optional ByRef sJobMrk As String = Nothing, Optional ByRef parentForm As Windows.Forms.Form = Nothing)
      'parses error message and calls the joblog routine
      Dim sMark As String = ""
      'Flag 'not busy' 
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      ' The cursor is set to default at once, in addition to clearing the counters just below.
      Windows.Forms.Cursor.Current = Cursors.Default
      IsImportedObj = True
      CursorReset(IsImportedObj)

      If msgLevel < 3 Then
         'Ask them if they want to see the joblog file

         Dim butPressed As Windows.Forms.DialogResult = safeMessageBox(String.Format("{0}{1}Would you like to see the joblog?", sMsg, vbCrLf), MessageBoxButtons.YesNo, "", "ViewPoint - SEQUEL Error", Nothing, Windows.Forms.MessageBoxIcon.Question)

         If butPressed = Windows.Forms.DialogResult.Yes Then


            If Len(sJobMrk) > 0 Then
               If Left(sJobMrk, 1) = "V" Then sJobMrk = Right(sJobMrk, Len(sJobMrk) - 1)
               If IsNumeric(sJobMrk) Then sMark = sJobMrk
            End If
            frmJobLog.ShowJoblog(sSystem, sMark, Enum_LogType.FullLog, True, parentForm, "", False)
         End If
      Else
         DebugPrint(String.Format("modViewPoint_ShowJobLogMessage: {0} - {1}", sSystem, sMsg))
      End If
   End Sub

   '*************************************************************************
   ' Routine: GenerateRealJoblog
   '
   ' Purpose: Creates a spool file containing the joblog
   '
   ' Inputs:
   '  hostConnection  - handle to SEQUELconnection object for host
   '
   ' Outputs:
   '  Result - true if success, false if failure
   '*************************************************************************
   Public Function GenerateRealJoblog(ByRef hostConnection As SEQUEL.Data.SEQUELconnection) As Boolean
      Dim Result As Boolean
      Dim command As String
      'Initialize return values
      If hostConnection Is Nothing Then
         GenerateRealJoblog = False
         Exit Function
      End If

      'Change cursor to busy
      CursorWait()

      ' The override holds the job log's spooled output under the current user's profile for the
      ' job's lifetime; the job log is then printed and the override removed. The return codes of
      ' these commands are not examined, so Result is False only when an exception is thrown.
      Try
         command = "OVRPRTF FILE(QPJOBLOG) SPLFOWN(*CURUSRPRF) HOLD(*YES) OVRSCOPE(*JOB)"
         hostConnection.RunAS400Command(command, False)

         command = "DSPJOBLOG OUTPUT(*PRINT) JOB(*)"
         hostConnection.RunAS400Command(command, False)

         command = "DLTOVR FILE(QPJOBLOG) LVL(*JOB)"
         hostConnection.RunAS400Command(command, False)
         Result = True
      Catch ex As Exception
         Dim logMsg As String = "modViewPoint_GenerateRealJoblog error: " & ex.Message
         DebugPrint(logMsg)
         Result = False
      End Try

      'Change cursor to not busy
      CursorReset(False)

      GenerateRealJoblog = Result

   End Function

   ''' <summary>
   ''' Requires the DSPVPLOG command on the host; a missing connection, a nonzero CHKOBJ return or a
   ''' missing object returns False. The log is printed under a temporary hold override, then the
   ''' text held in command is read as fixed-width fields, and each 55-character entry is opened in
   ''' its own frmSplFile.
   ''' </summary>
   Public Function ShowRealJoblog(ByRef hostConnection As SEQUEL.Data.SEQUELconnection) As Boolean
      Dim newSEQUELobject As SEQUEL.Data.SEQUELobject
      Dim command As String
      Dim rtnCode As New SEQUEL.Data.RequestReturnCodes()
      Dim newLogFile As String
      Dim sJob As String
      Dim sUser As String
      Dim sJobNumber As String
      Dim sJobName As String

      'Initialize return values
      command = "DSPVPLOG JOB(*) OUTPUT(*PRINT)"
      If hostConnection Is Nothing Then Return False
      ' An Integer in an If is true for any nonzero code, so every failure of the check returns
      ' False.
      If hostConnection.RunAS400Command("CHKOBJ DSPVPLOG *CMD", False) Then Return False

      newSEQUELobject = CreateSEQUELobject(hostConnection.SystemName, "", "", Nothing, "", "", "")

      If newSEQUELobject Is Nothing Then Return False

      'Change cursor to busy
      CursorWait()
      Try
         newSEQUELobject.RunVPCommand(rtnCode, "OVRPRTF *PRTF HOLD(*YES) OVRSCOPE(*JOB)", 0)
         newSEQUELobject.RunVPCommand(rtnCode, command, 0)
         newSEQUELobject.RunVPCommand(rtnCode, "DLTOVR FILE(*PRTF) LVL(*JOB)", 0)
      Catch ex As Exception
         Dim logMsg As String = "modViewPoint_ShowRealJoblog error 1: " & ex.Message
         DebugPrint(logMsg)
         CursorReset(True)
         Return False
      End Try

      'check whether an error message was returned

      Try
         ' The first seven characters are compared with RNP2000. Text of nine or more characters
         ' that starts with anything else is handled as an error: when it is longer than 16
         ' characters, the job marker comes from positions 8-16 and the message from position 17
         ' on.
         If (Len(command) >= 9 And Not Left(command, 7) = "RNP2000") Then
            Dim sMsg As String
            If Len(command) > 16 Then
               sMsg = RTrim(Mid(command, 17))
               sJobName = Mid(command, 8, 9)
            Else
               sMsg = "An error occurred while trying to display the joblog."
               sJobName = command
            End If
            If IsNumeric(sJobName) Then
               ShowJobLogMessage(sMsg, newSEQUELobject.ObjectSystem, sJobName, Nothing)
            Else
               safeMsgBox(sMsg, MsgBoxStyle.OkOnly, "Display Joblog Error", Nothing, Nothing, Enum_msgType.ErrorMsg)
            End If
            CursorReset(True)
            Exit Function
         End If
      Catch ex As Exception
         Dim logMsg As String = "modViewPoint_ShowRealJoblog error 2: " & ex.Message
         DebugPrint(logMsg)
         CursorReset(True)
         Return False
      End Try

      Try
         sJobName = Mid(command, 8, 9)
         command = RTrim(Mid(command, 17))
         command = Mid(command, 11)
         ' Each pass reads one entry: job name in 1-10, user in 11-20, job number from 26, and a
         ' spooled file number of six characters at 52 when numeric, otherwise four. The joined,
         ' trimmed value names the spool file, and the first 55 characters are dropped before the
         ' next pass.
         While Len(command) >= 55
            Dim newFrmSplFile As New frmSplFile
            newFrmSplFile.loadform()
            newFrmSplFile.tmpViewObj = newSEQUELobject

            sJob = Left(command, 10)
            sUser = Mid(command, 11, 10)
            sJobNumber = Mid(command, 26, 26)

            If IsNumeric(Mid(command, 52, 6)) Then
               newLogFile = Mid(command, 52, 6)
            Else
               newLogFile = Mid(command, 52, 4)
            End If

            newLogFile = Trim(sJob & sJobNumber & sUser & newLogFile)
            newFrmSplFile.DisplaySpoolFile(newLogFile, True, frmSplFile.enumSpoolType.sqlDSPSPLF)
            command = Mid(command, 56)
         End While
      Catch ex As Exception
         Dim logMsg As String = String.Format("modViewPoint_ShowRealJoblog error 3: {0}", ex.Message)
         DebugPrint(logMsg)
         CursorReset(True)
         Return False
      End Try

      CursorReset(True)
      Return True
   End Function

   ''' <summary>
   ''' Shows a message for a ShellExecute result of 32 or below; other values show nothing. sRequest is
   ''' included so the user sees which request failed.
   ''' </summary>
   Public Sub ShowShellError(ByRef lErrCode As Integer, ByRef sRequest As String)
      Dim strErrMsg As String, strMsg As String

      If lErrCode <= 32 Then
         ' Codes of 32 or below that have no Case of their own, 0 for example, are reported as
         ' "Unknown error".
         Select Case lErrCode
            Case SE_ERR_FNF
               strErrMsg = "File not found"
            Case SE_ERR_PNF
               strErrMsg = "Path not found"
            Case SE_ERR_ACCESSDENIED
               strErrMsg = "Access denied"
            Case SE_ERR_OOM
               strErrMsg = "Out of memory"
            Case SE_ERR_DLLNOTFOUND
               strErrMsg = "DLL not found"
            Case SE_ERR_SHARE
               strErrMsg = "A sharing violation occurred"
            Case SE_ERR_ASSOCINCOMPLETE
               strErrMsg = "Incomplete or invalid file association"
            Case SE_ERR_DDETIMEOUT
               strErrMsg = "DDE Time out"
            Case SE_ERR_DDEFAIL
               strErrMsg = "DDE transaction failed"
            Case SE_ERR_DDEBUSY
               strErrMsg = "DDE busy"
            Case SE_ERR_NOASSOC
               strErrMsg = "No association for file extension"
            Case ERROR_BAD_FORMAT
               strErrMsg = "Invalid EXE file or error in EXE image"
            Case Else
               strErrMsg = "Unknown error"
         End Select
         ' Message layout: the error text, two carriage returns, a heading line, then the request
         ' on its own line.
         strMsg = String.Format("{0}{1}{1}Error occurred processing request:{1}{2}", strErrMsg, vbCr, sRequest)

         safeMsgBox(strMsg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.StatusMsg)

      End If
   End Sub

   ''' <summary>
   ''' The wait count takes priority over the busy count. The same state goes to
   ''' ActiveConnections.MousePointer as 11, 13 or 0, and then to every open frmGrapher that has a
   ''' handle, scanning OpenForms from the end. A grapher tells only default from not default, so
   ''' the busy state appears there as a wait cursor.
   ''' </summary>
   Private Sub UpdateCursor()
      Dim sys As Short
      Dim newCursor As Windows.Forms.Cursor
      Dim graph As ViewPoint.frmGrapher

      If intCursorWait > 0 Then
         newCursor = System.Windows.Forms.Cursors.WaitCursor
         ActiveConnections.MousePointer = 11
      ElseIf intCursorBusy > 0 Then
         newCursor = System.Windows.Forms.Cursors.AppStarting
         ActiveConnections.MousePointer = 13
      Else
         newCursor = System.Windows.Forms.Cursors.Default
         ActiveConnections.MousePointer = 0
      End If
      Windows.Forms.Cursor.Current = newCursor

      For sys = CShort(Windows.Forms.Application.OpenForms.Count - 1) To 0 Step -1
         If StrComp(Windows.Forms.Application.OpenForms(sys).Name, "frmGrapher") = 0 Then
            If Windows.Forms.Application.OpenForms(sys).IsHandleCreated Then
               graph = CType(Windows.Forms.Application.OpenForms(sys), Global.ViewPoint.frmGrapher)
               If newCursor = Windows.Forms.Cursors.Default Then
                  graph.SetCursor(Windows.Forms.Cursors.Default)
               Else
                  graph.SetCursor(Windows.Forms.Cursors.WaitCursor)
               End If
            End If
         End If
      Next

   End Sub

   ''' <summary>
   ''' Decides the logging state once per process, through the Static verified flag. Logging that is
   ''' already on is copied to the shared utility; without an interactive desktop logging is forced
   ''' on, because no question can be asked; otherwise the user decides and both flags follow the
   ''' answer.
   ''' </summary>
   Public Sub VerifyLogging()
      Static verified As Boolean
      Dim msg As New Text.StringBuilder()
      If Not verified Then
         If gbDebugLogging Then
            SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
            verified = True
         ElseIf Not appTaskVisible Then
            'we're running as a service
            gbDebugLogging = True
            SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
            verified = True
         Else
            msg.Append("The ViewPoint shortcut you used will turn on logging.")
            msg.Append(String.Format("{0}If you were asked to provide a log to customer support, click Yes.", vbCrLf))
            msg.Append(String.Format("{0}Choose No to turn off logging which will improve performance.", vbCrLf))
            msg.Append(String.Format("{0}You may also wish to update your shortcut to remove the /Z.", vbCrLf))
            If safeMsgBox(msg.ToString, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Create a ViewPoint log?", Nothing, Nothing, Enum_msgType.WarningMsg) = MsgBoxResult.Yes Then
               gbDebugLogging = True
               SEQUEL.Common.Utilities.Utility.gbDebugLogging = True
            Else
               gbDebugLogging = False
               SEQUEL.Common.Utilities.Utility.gbDebugLogging = False
            End If
            verified = True
         End If
      End If
   End Sub


   ''' <summary>
   ''' EnumWindows calls the delegate once for each top-level window, passing lParam through
   ''' unchanged.
   ''' </summary>
   Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumFuncDeleg, ByVal lParam As Integer) As Integer
   Delegate Function EnumFuncDeleg(ByVal hwnd As Integer, ByVal lpData As Integer) As Integer

   Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
   Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer

   ''' <summary>
   ''' Native MEMORYSTATUS layout: eight 32-bit fields filled in by GlobalMemoryStatus.
   ''' </summary>
   Private Declare Sub GlobalMemoryStatus Lib "kernel32" Alias _
      "GlobalMemoryStatus" (ByRef lpmstMemStat As MEMORYSTATUS)
   Private Structure MEMORYSTATUS
      Dim dwLength As Integer
      Dim dwMemoryLoad As Integer
      Dim dwTotalPhys As Integer
      Dim dwAvailPhys As Integer
      Dim dwTotalPageFile As Integer
      Dim dwAvailPageFile As Integer
      Dim dwTotalVirtual As Integer
      Dim dwAvailVirtual As Integer
   End Structure

   Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
   Private Declare Function OleCreatePictureIndirect Lib "olepro32.dll" (ByRef lpPictDesc As PICTDESC, ByRef riid As GUID, ByVal fPictureOwnsHandle As Integer, ByRef IPic As System.Drawing.Image) As Integer

   Private Structure PICTDESC
      Dim cbSizeofStruct As Integer
      Dim picType As Integer
      Dim hImage As Integer
      Dim xExt As Integer
      Dim yExt As Integer
   End Structure

   ''' <summary>
   ''' GUID fields in native order; Initialize must be called to allocate the eight bytes of data4
   ''' before the structure is marshalled.
   ''' </summary>
   Private Structure GUID
      Dim data1 As Integer
      Dim data2 As Short
      Dim data3 As Short
      <VBFixedArray(7)> Dim data4() As Byte

      Public Sub Initialize()
         ReDim data4(7)
      End Sub
   End Structure
   Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer
   Public Declare Function GetActiveWindow Lib "user32" Alias "GetActiveWindow" () As Integer
   Public Declare Function SetWindowLong Lib "user32" Alias _
      "SetWindowLongA" (ByVal hWnd As Integer, _
      ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
   Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" _
      (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, _
      ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer


   Public Const LB_GETITEMHEIGHT As Short = &H1A1S
   Public Const LB_FINDSTRING As Short = &H18FS
   Public Const LB_FINDSTRINGEXACT As Short = &H1A2S

   ''' <summary>
   ''' Three overloads of SendMessageA. The first passes an LVITEM by reference for list-view
   ''' messages, which ghostListItem uses; calls with an Integer handle and a numeric last argument
   ''' resolve to the second; the third passes a string.
   ''' </summary>
   Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As LVITEM) As Integer
   Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Long) As Integer
   Declare Function SendMessageBystring Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer


   Public Const WS_THICKFRAME As Integer = &H40000
   Public Const SWP_FRAMECHANGED As Short = &H20S

   Private Declare Function GetTextExtentPoint32 Lib "gdi32" Alias _
   "GetTextExtentPoint32A" _
   (ByVal hdc As Integer, _
   ByVal lpsz As String, _
   ByVal cbstring As Integer, _
   ByRef lpsize As Size) As Integer

   Private Const EM_SETSEL As Integer = &HB1


   Private Structure Size
      Dim cx As Integer
      Dim cy As Integer
   End Structure

   Public Structure PointL
      Dim x As Integer
      Dim Y As Integer
   End Structure

   Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
   Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

   Public Declare Function SHGetSpecialFolderLocation Lib "shell32" (ByVal hWndOwner As Integer, ByVal nFolder As Integer, ByRef ppidl As Integer) As Integer
   Public Declare Function SHGetPathFromIDList Lib "shell32" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal szPath As String) As Integer

   Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer
   Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String) As Integer

   Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

   Public Const MOUSEEVENTF_LEFTDOWN As Short = &H2S
   Public Const MOUSEEVENTF_ABSOLUTE As Short = &H8000S
   Public Const MOUSEEVENTF_LEFTUP As Short = &H4S

   Public Const LVIS_CUT As Integer = &H4
   Public Const LVIF_STATE As Integer = &H8
   Public Const LVM_SETITEM As Integer = &H1006
   Public Const LVM_GETITEMPOSITION As Integer = &H1010

   ''' <summary>
   ''' Layout of the native list-view item used with LVM_SETITEM in ghostListItem, which sets only
   ''' mask, iItem, stateMask and state.
   ''' </summary>
   Public Structure LVITEM
      Dim mask As Integer
      Dim iItem As Integer
      Dim iSubItem As Integer
      Dim state As Integer
      Dim stateMask As Integer
      Dim pszText As String
      Dim cchTextMax As Integer
      Dim iImage As Integer
      Dim lParam As IntPtr
   End Structure

   Public Declare Function GetSystemDirectoryA Lib "kernel32" (ByVal lpBuffer As String, ByVal uSize As Integer) As Integer
   Private Declare Function GetWindow Lib "user32" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
   Private Const GW_OWNER As Short = 4

   '****** Windows locale functions and constants for GetLocaleInfo ******
   Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
   Public Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
   Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer

   Public Enum ExitCodeEnum
      Ok = 0        ' Program ended with expected result
      NoRecords = 1 ' Program ended because expected data was not found
      ErrorOccurred = 2 ' An unexepcted error occurred, check the log file
   End Enum
   ''' <summary>
   ''' ShowErrorMessage sets this to ErrorOccurred; nothing in this module sets it back to Ok.
   ''' </summary>
   Public ExitCode As ExitCodeEnum = ExitCodeEnum.Ok
   ''' <summary>
   ''' 0 means no client report has run yet; the license-type guards compare types only once this is
   ''' nonzero.
   ''' </summary>
   Public LastCrystalType As SEQUEL.Data.ClientRWLicenseType = 0

   Public Const LOCALE_SSHORTDATE As Short = 31
   Public Const LOCALE_SLONGDATE As Short = 32
   Public Const LOCALE_SCURRENCY As Short = 20


   '******ShowWindow() Commands ********'''''
   Public Const SW_HIDE As Short = 0
   Public Const SW_SHOWNORMAL As Short = 1
   Public Const SW_NORMAL As Short = 1
   Public Const SW_SHOWMINIMIZED As Short = 2
   Public Const SW_SHOWMAXIMIZED As Short = 3
   Public Const SW_MAXIMIZE As Short = 3
   Public Const SW_SHOWNOACTIVATE As Short = 4
   Public Const SW_SHOW As Short = 5
   Public Const SW_MINIMIZE As Short = 6
   Public Const SW_SHOWMINNOACTIVE As Short = 7
   Public Const SW_SHOWNA As Short = 8
   Public Const SW_RESTORE As Short = 9
   Public Const SW_SHOWDEFAULT As Short = 10
   Public Const SW_FORCEMINIMIZE As Short = 11
   Public Const SW_MAX As Short = 11

   '******Shell Errorcodes ********'''''
   Public Const SE_ERR_FNF As Short = 2              'file not found
   Public Const SE_ERR_PNF As Short = 3              'path not found
   Public Const SE_ERR_ACCESSDENIED As Short = 5     ' access denied
   Public Const SE_ERR_OOM As Short = 8              'out of memory
   Public Const SE_ERR_DLLNOTFOUND As Short = 32
   Public Const SE_ERR_SHARE As Short = 26
   Public Const SE_ERR_ASSOCINCOMPLETE As Short = 27
   Public Const SE_ERR_DDETIMEOUT As Short = 28
   Public Const SE_ERR_DDEFAIL As Short = 29
   Public Const SE_ERR_DDEBUSY As Short = 30
   Public Const SE_ERR_NOASSOC As Short = 31
   '*Error return values above 32 mean the the function succeeded.*'''''
   '******You can tell if it is an error or not by testing for any value '
   '******less than 32.                                                     '''''
   Public Const ERROR_BAD_FORMAT As Short = 11  'only returned by Win32 programs**''''''
   Public Const CA_CAR As Short = 0
   Public Const CA_HYPER As Short = 1
   Public Const CA_WORDWRAP As Short = 2
   Public Const CA_FORMAT As Short = 3
   Public Const WebUpd_GALRINOR_KEY As String = "Software\WebUpdate\SEQUEL Viewpoint"
   Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
   Declare Function GetDesktopWindow Lib "user32" () As Integer

   ''' <summary>
   ''' ConvertAS400Date uses this to turn a SystemTime into an OLE automation date.
   ''' </summary>
   Declare Function SystemTimeToVariantTime Lib "oleaut32.dll" (ByRef lpSystemTime As SystemTime, ByRef vtime As Double) As Integer
   Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
   Declare Function GetParent Lib "user32" (ByVal hWnd As Integer) As Integer


   ''' <summary>
   ''' Field order and Short widths follow the native SYSTEMTIME, since the structure is passed by
   ''' reference to oleaut32.
   ''' </summary>
   Public Structure SystemTime
      Dim Year_Renamed As Short
      Dim Month_Renamed As Short
      Dim DayOfWeek As Short
      Dim Day_Renamed As Short
      Dim Hour_Renamed As Short
      Dim Minute_Renamed As Short
      Dim Second_Renamed As Short
      Dim Milliseconds As Short
   End Structure

   ''' <summary>
   ''' State shared by WaitForEvent and addTimeToTimeout: the deadline, the interval in seconds used
   ''' to extend it, and the flag that ends the wait.
   ''' </summary>
   Public Structure timeOutStruct
      Dim timeOut As Date
      Dim interval As Short
      Dim finishedFlag As Boolean
   End Structure

   Public Structure selectFieldType
      Dim displayName As String
      Dim fldRequired As Boolean
      Dim fldSelected As Boolean
      Dim fldDerived As String
      Dim fldGrouping As Boolean
      Dim fldName As String
      Dim fldAltName As String
      Dim fldAliasName As String
      Dim fldFileName As String
      Dim fldHidden As Boolean
   End Structure

   Public Structure groupFieldType
      Dim fileNum As Short
      Dim filename As String
      Dim fileCorrelation As String
      Dim displayField As String
      Dim fieldName As String
      Dim fieldSelected As Boolean
      Dim fieldFiltered As Boolean
   End Structure
   Public Structure explorerObject
      Dim objName As String
      Dim objType As String
      Dim objText As String
      Dim objLib As String
   End Structure

   Public CutCopyFromList() As explorerObject
   Public CutFlag As Boolean
   Public CutCopyToLibrary As String
   Public CutCopySystem As String
   ''' <summary>
   ''' WhereResize grows the stack by this fraction of its current depth, but never by fewer than
   ''' MIN_FREE slots.
   ''' </summary>
   Private Const WANT_FREE_PERCENT As Double = 0.1
   Private Const MIN_FREE As Short = 10

   ''' <summary>
   ''' ReDim without Preserve replaces the array, so stored entries are lost while WhereLastItem
   ''' keeps its value; Main calls this at the end of startup.
   ''' </summary>
   Public Sub WherePreAllocate(ByVal iEntries As Short)
      WhereSize = iEntries
      ReDim Where(WhereSize)
   End Sub

   Public Sub WherePush(ByVal sWhere As String)
      WhereLastItem = CShort(WhereLastItem + 1)
      ' Example: with size 10, the eleventh push makes WhereLastItem 11. WhereResize then sets the
      ' size to 11 + 10 = 21, because 10% of 11 rounds to 1, which is below the minimum; at 150
      ' entries the growth would be 15.
      If WhereLastItem > WhereSize Then
         WhereResize()
      End If
      Where(WhereLastItem) = sWhere
   End Sub

   ''' <summary>
   ''' An empty stack returns "" and stays at depth 0.
   ''' </summary>
   Public Function WherePop() As String
      WherePop = ""
      If WhereLastItem > 0 Then
         WherePop = Where(WhereLastItem)
         WhereLastItem = CShort(WhereLastItem - 1)
      End If
   End Function

   ''' <summary>
   ''' On an empty stack this reads Where(0), which WherePush never writes.
   ''' </summary>
   Public Function WhereNow() As String
      WhereNow = Where(WhereLastItem)
   End Function

   Private Sub WhereResize()
      Dim wantExtra As Short = CShort(WANT_FREE_PERCENT * WhereLastItem)
      If wantExtra < MIN_FREE Then wantExtra = MIN_FREE
      WhereSize = WhereLastItem + wantExtra
      ReDim Preserve Where(WhereSize)
   End Sub

   ''' <summary>
   ''' Deletes the file first, then writes the text followed by a line break; failures are only
   ''' logged.
   ''' </summary>
   Public Sub WriteStringToFile(ByVal sTXT As String, ByVal sFile As String)
      Try
         DeleteFile(sFile)

         Dim objStreamWriter As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sFile, False)

         'now write the file
         objStreamWriter.WriteLine(sTXT)
         objStreamWriter.Close()
      Catch ex As Exception
         DebugPrint(String.Format("WriteStringToFile error writing to: {0} Err: {1}", sFile, ex.Message))
      End Try
   End Sub

   Public Function z_FixQuotes(ByVal sText As String) As String
      Return SEQUEL.Common.Utilities.Utility.FixQuotes(sText)
   End Function

   ''' <summary>
   ''' Each delegate matches the module routine with the same leading name, with the optional
   ''' parameters made required; in the PCprint delegate the handle stays ByVal, as it is in the
   ''' routine.
   ''' </summary>
   Public Delegate Sub EditSEQUELapplicationDelegate(ByRef con As SEQUEL.Data.SEQUELconnection, ByVal objName As String, ByVal objLibrary As String)
   Public Delegate Sub ASprintSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub PCprintSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByVal COMFormHwnd As Integer)
   Public Delegate Sub PCsaveSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub ASoutFileSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub ASoutTableSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub ASoutDocSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub ASemailSEQUELobjectDelegate(ByRef newSEQUELobject As SEQUEL.Data.SEQUELobject, ByRef noActionPrompt As Boolean, ByRef pFrm As Windows.Forms.Form)
   Public Delegate Sub ShowErrorMessageDelegate(ByRef MsgStructure As String, ByRef sSystem As String, ByRef parentForm As Windows.Forms.Form, ByRef CanIgnore As Boolean)

   ''' <summary>
   ''' Requires DftAllowCmd on the connection. When an application is already being designed and
   ''' checkCurrentDesignObject returns False, only a Yes answer continues. The single cSQLapp is
   ''' created on first use and reused after that, and the final full reset undoes both CursorWait
   ''' calls.
   ''' </summary>
   Public Sub EditSEQUELapplication(ByRef con As SEQUEL.Data.SEQUELconnection, ByVal objName As String, ByVal objLibrary As String)

      CursorWait()
      If Not con.DftAllowCmd Then
         CursorReset(True)
         Dim sMsg As String = String.Format("You are not authorized to design SEQUEL Application on {0}!", con.SystemName)
         safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
         Exit Sub
      End If

      If Not objSQLapp Is Nothing Then
         If Not objSQLapp.checkCurrentDesignObject Then
            CursorReset(True)
            If MsgBox("You can only design one SEQUEL application at a time.  Do you want to close the current application?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, "Edit SEQUEL application") <> MsgBoxResult.Yes Then
               Exit Sub
            End If
         End If
      End If

      CursorWait()
      If objSQLapp Is Nothing Then objSQLapp = New cSQLapp
      objSQLapp.editSQLapp(con, objName, objLibrary)

      CursorReset(True)
   End Sub


   ''' <summary>
   ''' The major version comes from the assembly, unless the ShowCase value under the local-machine
   ''' CurrentVersion key is present; in that case every ".0" is removed from it and the rest is
   ''' converted to an integer, so "10.0" gives 10. A missing key returns Nothing, which Len treats
   ''' as length 0. CurrentVersion joins the major number, the build and the revision padded to
   ''' three digits with the culture's currency decimal separator: major 10, build 2 and revision 45
   ''' with "." give 10.2.045.
   ''' </summary>
   Public Sub GetCurrentVersion()
      Dim CurrentVersionText As String
      Dim LastMajorVersion As String = My.Application.Info.Version.Major
      Dim newerVersion As String = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "ShowCase", "")
      If Len(newerVersion) > 0 Then
         newerVersion = Replace(newerVersion, ".0", "")
         LastMajorVersion = CInt(newerVersion)
      End If

      CurrentVersion = String.Format("{0}{3}{1}{3}{2}", LastMajorVersion, My.Application.Info.Version.Build, Format(My.Application.Info.Version.Revision, "00#"), Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator)
      CurrentVersionText = "GetCurrentVersion=" & CurrentVersion
      DebugPrint(CurrentVersionText)
   End Sub


   ''' <summary>
   ''' Builds the About text line by line: connection details only when Con is given, then the
   ''' optional description, repository service details in repository mode, and the installed-option
   ''' lines; the text is then shown in frmAbout as a modal dialog. Any error is logged and the box
   ''' is not shown.
   ''' </summary>
   Public Sub showAboutVP(ByRef Con As SEQUEL.Data.SEQUELconnection, Optional ByRef desc As String = "")
      Dim sysVer As String = ""
      Dim sysV_M As String = ""
      Dim lastVersion As New System.Text.StringBuilder()
      Dim platform As String = ""
      Try
         If Con IsNot Nothing Then
            lastVersion.Append(String.Format("System: {0}{1}{2}{3}", Con.SystemName, vbTab, Con.DBMSVersion, vbCrLf))
            GetClientAccessFixLevel(sysVer, sysV_M, platform)
            ' The label for the access software line is chosen from the platform string returned
            ' by GetClientAccessFixLevel.
            If platform = "IBM i Access for Windows" Then
               lastVersion.Append(String.Format("Client Access: {0}{1} {2}{3}", vbTab, sysVer, sysV_M, vbCrLf))
            Else
               lastVersion.Append(String.Format("ACS Version: {0}{1} {2}{3}", vbTab, sysVer, sysV_M, vbCrLf))
            End If
            If (Len(Con.QSRLNbr) > 0) Then
               lastVersion.Append(String.Format("Host serial#: {0}{1}{2}", vbTab, Con.QSRLNbr, vbCrLf))
            End If
            If Con.SEQUELVersion <> "" Then
               lastVersion.Append(String.Format("SEQUEL RelMod: {0}{1} {2}{3}", vbTab, SEQUELrelmod(Con.SEQUELVersion), Right(Con.SEQUELVersion, 6), vbCrLf))
            End If
            ' Job line: DQName trimmed and stripped of its first character, then the job user and
            ' the job from getSpecialVal.
            lastVersion.Append(String.Format("Job name: {0}{1}/{2}/{3}{4}", vbTab, Mid(Trim(Con.DQName), 2), getSpecialVal(Con.SystemName, "*JOBUSER"), getSpecialVal(Con.SystemName, "*JOB"), vbCrLf))
            lastVersion.Append(String.Format("User profile:{0}{1}{2}", vbTab, Con.UserID, vbCrLf))
         End If
         If desc.Length > 0 Then
            lastVersion.Append(desc & vbCrLf)
         End If
         If ActiveConnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
            lastVersion.Append(String.Format("SWS URL: {0}{1}{2}", vbTab, GetSwsUrl(), vbCrLf))
            lastVersion.Append(String.Format("SWS Version: {0}{1}{2}", vbTab, getSWS_Version(), vbCrLf))
         End If

         If ActiveConnections.CrystalReportOptionInstalled Then
            lastVersion.Append(String.Format("Client Report: {0}{1}{2}", vbTab, "Installed", vbCrLf))
         Else
            lastVersion.Append(String.Format("Client Report: {0}{1}{2}", vbTab, "Not Installed", vbCrLf))
         End If

         If ActiveConnections.AdministratorInstalled Then
            lastVersion.Append(String.Format("Administrator: {0}{1}{2}", vbTab, "Installed", vbCrLf))
         Else
            lastVersion.Append(String.Format("Administrator: {0}{1}{2}", vbTab, "Not Installed", vbCrLf))
         End If

         My.Forms.frmAbout.txtDescription.Text = lastVersion.ToString
         My.Forms.frmAbout.ShowDialog(ActiveConnections.COMFormWindow)
         If ActiveConnections.COMFormHwnd Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
         End If

      Catch ex As Exception
         sysV_M = String.Format("modViewPoint_showAbout error: {0}", ex.Message)
         DebugPrint(sysV_M)
      End Try
   End Sub

   ''' <summary>
   ''' Turns a version such as "08.07.000087" into "R08M07", using characters 1-2 and 4-5. Strings
   ''' shorter than five characters, and any error, return the input unchanged.
   ''' </summary>
   Public Function SEQUELrelmod(ByVal sVer As String) As String
      Try
         If sVer.Length >= 5 Then
            SEQUELrelmod = String.Format("R{0}M{1}", Left(sVer, 2), Mid(sVer, 4, 2))
         Else
            SEQUELrelmod = sVer
         End If
      Catch ex As Exception
         SEQUELrelmod = sVer
      End Try
   End Function

   ''' <summary>
   ''' Polls every 100 ms, pumping messages, until the deadline passes or finishedFlag is set.
   ''' Because timeOutVar is ByRef, the loop sees a handler that sets finishedFlag or calls
   ''' addTimeToTimeout on the caller's variable during DoEvents. Returns True only when the flag
   ''' ended the wait; the default interval is 30 seconds.
   ''' </summary>
   Public Function WaitForEvent(ByRef timeOutVar As timeOutStruct, Optional ByVal timeInterval As Short = 30) As Boolean

      Dim mDate As Date = Now
      WaitForEvent = False
      timeOutVar.finishedFlag = False
      timeOutVar.interval = timeInterval
      timeOutVar.timeOut = mDate.AddSeconds(timeInterval)

      Do While Now < timeOutVar.timeOut And Not timeOutVar.finishedFlag
         System.Windows.Forms.Application.DoEvents()
         Sleep(100)
      Loop

      If timeOutVar.finishedFlag = True Then
         WaitForEvent = True
      Else
         Dim logMsg As String
         logMsg = "modViewPoint_WaitForEvent: a timeout occurred"
         DebugPrint(logMsg)
      End If
   End Function

   ''' <summary>
   ''' Moves the deadline to now plus the stored interval, so continuing activity can keep a wait
   ''' alive.
   ''' </summary>
   Public Sub addTimeToTimeout(ByRef timeoutvar As timeOutStruct)
      timeoutvar.timeOut = Now.AddSeconds(timeoutvar.interval)
   End Sub

   ''' <summary>
   ''' Sets or clears the cut state of a list item through LVM_SETITEM; the list view draws a cut
   ''' item dimmed. Only the state bits named in stateMask change.
   ''' </summary>
   Public Sub ghostListItem(ByVal lvItm As Windows.Forms.ListViewItem, ByVal ghostItem As Boolean)
      Dim itemInfo As LVITEM
      itemInfo = New LVITEM
      itemInfo.mask = LVIF_STATE
      If ghostItem Then
         itemInfo.iItem = lvItm.Index
         itemInfo.stateMask = LVIS_CUT
         itemInfo.state = LVIS_CUT
      Else
         itemInfo.iItem = lvItm.Index
         itemInfo.stateMask = LVIS_CUT
         itemInfo.state = 0
      End If
      SendMessage(lvItm.ListView.Handle, LVM_SETITEM, lvItm.Index, itemInfo)
   End Sub


   ''' <summary>
   ''' Gives every ToolStrip that is a direct child of an open form 16 x 16 image scaling and a
   ''' height of 20, keeping its width; tool strips nested inside other controls are not reached.
   ''' </summary>
   Public Sub updateToolbarIcons()
      Dim frm As Windows.Forms.Form
      Dim ctrl As Windows.Forms.Control
      Dim sz, scaleSize As Drawing.Size
      scaleSize = New Drawing.Size
      sz = New Drawing.Size
      scaleSize.Width = 16
      scaleSize.Height = 16
      sz.Height = 20
      For Each frm In My.Application.OpenForms
         For Each ctrl In frm.Controls
            If TypeOf (ctrl) Is Windows.Forms.ToolStrip Then
               sz.Width = ctrl.Size.Width
               With CType(ctrl, Windows.Forms.ToolStrip)
                  .ImageScalingSize = scaleSize
                  .Size = sz
               End With
            End If
         Next
      Next
   End Sub

   '************************************************************************
   ' Routine: ValidateName
   '
   ' Purpose: Check validity of AS400 names in Control
   '
   ' Inputs:
   ' ctrl = Text control to check
   ' sNameType = Control variable type
   ' showErrors = True to display error messages
   '
   ' Returns: Boolean True if name is OK, False otherwise
   '
   '************************************************************************
	Public Function ValidateName(ByVal ctrl As Windows.Forms.Control, ByVal sNameType As String, ByVal showErrors As Boolean, ByVal setfocusOnError As Boolean) As Boolean
		' InvalidName2 returns -1 for an invalid name, which If treats as true, and the control is
		' then tinted with the Info colour.
		If InvalidName2(ctrl, sNameType, showErrors, setfocusOnError) Then
			ctrl.BackColor = System.Drawing.SystemColors.Info
			Return False
		Else
			ctrl.BackColor = System.Drawing.SystemColors.Window
			Return True
		End If
	End Function

   '************************************************************************
   ' Routine: ValidateQualifiedName
   '
   ' Purpose: Check validity of AS400 names in a Control
   '          Assumes name is qualified with library or directory
   '
   ' Inputs:
   ' ctrl = Text control to check
   ' sNameType = Control variable type
   ' setfocusOnError = True to set focus on control containing error
   ' showErrors = True to display error messages
   '
   ' Returns: Boolean True if name is OK, False otherwise
   '
   '************************************************************************
	Public Function ValidateQualifiedName(ByVal ctrl As Windows.Forms.Control, ByVal sNameType As String, ByVal showErrors As Boolean, ByVal setfocusOnError As Boolean) As Boolean
		' Same pattern as ValidateName for qualified names; on success the control also holds the
		' library/name text that InvalidName2a wrote back.
		If InvalidName2a(ctrl, sNameType, showErrors, setfocusOnError) Then
			ctrl.BackColor = System.Drawing.SystemColors.Info
			Return False
		Else
			ctrl.BackColor = System.Drawing.SystemColors.Window
			Return True
		End If
	End Function

   ''' <summary>
   ''' Runs a copy that names the object as both source and target. A return of 0 is read as the
   ''' object existing; any other code leaves the function's default False.
   ''' </summary>
   Public Function chkIFSobjectExists(ByRef objName As String, ByRef SEQUELcon As SEQUEL.Data.SEQUELconnection) As Boolean
      Dim cmd As String
      cmd = "cpy OBJ('" & Replace(objName, "'", "''") & "') toobj('" & Replace(objName, "'", "''") & "')"
      If SEQUELcon.RunAS400Command(cmd, False) = 0 Then
         Return True
      End If
   End Function

   ''' <summary>
   ''' A zero return from CHGCURDIR is read as the path being a directory; as a side effect the host
   ''' job's current directory changes to that path.
   ''' </summary>
   Public Function chkIFSobjectIsDir(ByRef objName As String, ByRef SEQUELcon As SEQUEL.Data.SEQUELconnection) As Boolean
      Dim cmd As String
      cmd = "chgcurdir dir('" & Replace(objName, "'", "''") & "') "
      If SEQUELcon.RunAS400Command(cmd, False) = 0 Then
         Return True
      End If
   End Function

   ''' <summary>
   ''' Construction errors are caught: progress and all cursor nesting are cleared, the failure is
   ''' logged and shown, and Nothing is returned for the caller to test.
   ''' </summary>
   Public Function NewFrmCrystal1() As frmCrystal1
      Try
         Return New frmCrystal1
      Catch ex As Exception
         Dim IsImportedObj As Boolean = False
         Dim cntr As Integer = 0
         ShowProcessing(IsImportedObj, cntr, 0)
         IsImportedObj = True
         CursorReset(IsImportedObj)
         Dim sMsg As String = String.Format("ViewPoint was unable to start the Crystal Reports Viewer version XI.")
         DebugPrint(sMsg)
         Dim errText As String = ex.Message
         DebugPrint(errText)
         safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
         Return Nothing
      End Try
   End Function

   ''' <summary>
   ''' Same recovery as NewFrmCrystal1, except that the counter is advanced before the attempt.
   ''' </summary>
   Public Function NewFrmCrystal2() As frmCrystal2
      Try
         CrystalReportNumber = CrystalReportNumber + 1
         Return New frmCrystal2
      Catch ex As Exception
         Dim IsImportedObj As Boolean = False
         Dim cntr As Integer = 0
         ShowProcessing(IsImportedObj, cntr, 0)
         IsImportedObj = True
         CursorReset(IsImportedObj)
         Dim sMsg As String = String.Format("ViewPoint was unable to start Crystal Reports Viewer version 12.  Please run the ViewPoint installer again and ensure the Client Reporting Option is selected.")
         DebugPrint(sMsg)
         Dim errText As String = ex.Message
         DebugPrint(errText)
         safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
         Return Nothing
      End Try
   End Function


   Private Sub ShowNoCrystalLicenseMsg()
      Dim IsImportedObj As Boolean = False
      Dim cntr As Integer = 0
      ShowProcessing(IsImportedObj, cntr, 0)
      IsImportedObj = True
      CursorReset(IsImportedObj)

      Dim sMsg As String = String.Format("You are not authorized to work with SEQUEL client reports on {0}!", "this system")
      safeMsgBox(sMsg, MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
   End Sub

   ''' <summary>
   ''' Chooses the report viewer. A non-empty LastCrystalVersionUsed wins; UserBased licenses use
   ''' "11"; Named and None read GetReportViewer, where OLD or XI in any case mean "11" and anything
   ''' other than "11" or "2008" means "2008". Other license types and any error give "2008"; for
   ''' example, a viewer setting of xi returns "11" and an empty setting returns "2008".
   ''' </summary>
   Private Function CroViewerVersion(ByVal newSEQUELobject As SEQUEL.Data.SEQUELobject) As String
      Dim x As String = "2008"
      Try
         If LastCrystalVersionUsed.Length > 0 Then
            Return LastCrystalVersionUsed
         End If

         Select Case newSEQUELobject.SEQUELconnection.ClientRWLicenseType
            Case SEQUEL.Data.ClientRWLicenseType.UserBased
               x = "11"
            Case SEQUEL.Data.ClientRWLicenseType.Named, SEQUEL.Data.ClientRWLicenseType.None
               x = GetReportViewer()
         End Select
         If x.ToUpper = "OLD" Or x.ToUpper = "XI" Then
            x = "11"
         ElseIf x <> "11" And x <> "2008" Then
            x = "2008"
         End If
      Catch
         x = "2008"
      End Try
      CroViewerVersion = x
   End Function

   ''' <summary>
   ''' Looks up the Subtotals style through late binding. When that lookup throws, the style is
   ''' created with a fixed back colour and a bold font, and an error while creating it is only
   ''' logged.
   ''' </summary>
   Public Sub AddSubtotalsDefaultStyle(ByVal grd As Object)
      Try
         Dim sbtotl As MidaVan.SGStyle
         sbtotl = grd.Styles("Subtotals")
      Catch ex As Exception
         Try
            Dim sbtotl As MidaVan.SGStyle
            sbtotl = grd.Styles.Add("Subtotals")
            sbtotl.BackColor = 14548991
            sbtotl.Font.Bold = True
         Catch exc As Exception
            Dim mstr As String = "Error in AddSubtotalDefaultStyle"
            DebugPrint(mstr)
         End Try
      End Try
   End Sub

   ''' <summary>
   ''' Copies the Subtotals style's colours and font onto each cell whose Tag is "subtotal"; the
   ''' first error, such as a missing style, ends the loop silently.
   ''' </summary>
   Public Sub FormatSubtotalCells(ByRef grd As Object)
      Try
         Dim row As MidaVan.SGRow
         Dim cell As MidaVan.SGCell
         Dim stl As MidaVan.SGStyle
         stl = grd.Styles("Subtotals")
         For Each row In grd.Rows
            For Each cell In row.Cells
               If cell.Tag = "subtotal" Then
                  cell.Style.BackColor = stl.BackColor
                  cell.Style.ForeColor = stl.ForeColor
                  cell.Style.Font = stl.Font
               End If
            Next
         Next
      Catch ex As Exception

      End Try
   End Sub

   ''' <summary>
   ''' Returns the repository service version, or an empty string when the version is Nothing or the
   ''' lookup throws.
   ''' </summary>
   Public Function getSWS_Version() As String
      Dim mVer As String = String.Empty
      Try
         If Not ActiveConnections.SwsServer.SWSAboutInfo.version Is Nothing Then
            Return ActiveConnections.SwsServer.SWSAboutInfo.version
         End If
      Catch ex As Exception
         Dim mstr As String = "Error Getting SWS Version: " & ex.Message
         DebugPrint(mstr)
      End Try

      Return (mVer)
   End Function
End Module
