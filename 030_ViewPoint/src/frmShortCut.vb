Option Strict Off
Option Explicit On
Friend Class frmShortCut
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' These values are also the slot numbers in optSwitch, fraSwitch and sHint.
	''' CreateShortCutGALRINOR loops from SWITCH_V_VIEW to SWITCH_N_DESIGN, so the values must stay
	''' consecutive.
	''' </summary>
	Private Const SWITCH_V_VIEW As Short = 0
	Private Const SWITCH_A_ASPRT As Short = 1
	Private Const SWITCH_I_PCPRT As Short = 2
	Private Const SWITCH_B_ASFILE As Short = 3
	Private Const SWITCH_D_PCFILE As Short = 4
	Private Const SWITCH_E_EMAIL As Short = 5
	Private Const SWITCH_N_DESIGN As Short = 6
	
	''' <summary>
	''' Hint text for each action, built on that action's first selection and copied to lblHint each
	''' time the action is checked.
	''' </summary>
	Dim sHint(7) As String
    ''' <summary>
    ''' Parallel arrays: arrFormatName(i) is the code written to the file and arrFormatDesc(i) is
    ''' the text shown in the combos. They are looked up by description, so the two arrays must stay
    ''' the same length and in the same order.
    ''' </summary>
    Dim arrFormatName() As String
    Dim arrFormatDesc() As String
    ''' <summary>
    ''' Copies of the entries that LoadFileTypes added to the combos; slots whose name and
    ''' description were both blank stay Nothing. optPCFile_CheckedChanged restores arrFormatName
    ''' and arrFormatDesc from these copies when the target goes back to the host.
    ''' </summary>
    Dim arr400FormatName() As String
    Dim arr400FormatDesc() As String
	''' <summary>
	''' Set by CreateShortCutGALRINOR from IsValidData. OKButton_Click reads it afterward to decide
	''' whether to close the form.
	''' </summary>
	Public gbValidForm As Boolean
    ''' <summary>
    ''' Cleared before frmPCdoc is shown and read after it closes; a non-empty value selects the
    ''' combo entry with the same text.
    ''' </summary>
    Public gsFileType As String
	''' <summary>
	''' Created on first activation. Most handlers read its ObjectReturnType, so they depend on
	''' activation having finished.
	''' </summary>
	Public tmpViewObj As SEQUEL.Data.SEQUELobject
	''' <summary>
	''' Declared WithEvents so tmpConnection_GotAS400object receives the output-queue entries
	''' requested in the Activated handler.
	''' </summary>
	Private WithEvents tmpConnection As SEQUEL.Data.SEQUELconnection
	''' <summary>
	''' When True the Activated handler does not read the explorer selection, so sysName, libName,
	''' objName and typName must be set before the form is shown. The result then goes to
	''' DashboardAction rather than to a saved file.
	''' </summary>
	Public DashboardMode As Boolean
	Public DashboardAction As String
	Public libName As String
	Public sysName As String
	Public objName As String
	Public typName As String
	Private removeSEQUELobjectFlag As Boolean
	
    ''' <summary>
    ''' Panels, option buttons and action buttons indexed like VB6 control arrays. They are filled
    ''' by LoadControlArrays from the designer fields whose names end in their slot number.
    ''' </summary>
    Private fraSwitch(7) As Panel
    Private optOrientation(2) As RadioButton
    Private optPCFile(2) As RadioButton
    Private optSwitch(7) As RadioButton

    ''' <summary>
    ''' Same shape as InnerGotAS400object, so Invoke can run that method on the form's thread.
    ''' </summary>
    Private Delegate Sub GotAS400objectDelegate(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)
	
    ''' <summary>
    ''' Each control's slot must equal the number in its name, matching the SWITCH constants.
    ''' Handlers are attached here, after the designer builds the form, so the Checked value it sets
    ''' does not reach them. It runs at construction: CreateShortCutGALRINOR is also called on a
    ''' form that is never shown.
    ''' </summary>
    Private Sub LoadControlArrays()
        fraSwitch(0) = _fraSwitch_0
        fraSwitch(1) = _fraSwitch_1
        fraSwitch(2) = _fraSwitch_2
        fraSwitch(3) = _fraSwitch_3
        fraSwitch(4) = _fraSwitch_4
        fraSwitch(5) = _fraSwitch_5
        fraSwitch(6) = _fraSwitch_6
        optOrientation(0) = _optOrientation_0
        optOrientation(1) = _optOrientation_1
        optPCFile(0) = _optPCFile_0
        optPCFile(1) = _optPCFile_1
        For X As Int32 = 0 To 1
            AddHandler optPCFile(X).CheckedChanged, AddressOf Me.optPCFile_CheckedChanged
        Next
        optSwitch(0) = _optSwitch_0
        optSwitch(1) = _optSwitch_1
        optSwitch(2) = _optSwitch_2
        optSwitch(3) = _optSwitch_3
        optSwitch(4) = _optSwitch_4
        optSwitch(5) = _optSwitch_5
        optSwitch(6) = _optSwitch_6
        For X As Int32 = 0 To 6
            AddHandler optSwitch(X).CheckedChanged, AddressOf Me.optSwitch_CheckedChanged
        Next
    End Sub

    ''' <summary>
    ''' Takes the digits after the last underscore at the end of the control's name, for example
    ''' "_optSwitch_4" gives "4" and so 4. A name without such a suffix gives an empty string, and
    ''' CShort then raises an exception.
    ''' </summary>
    Private Function GetControlArrayIndex(ByVal control As Control) As Int16
        Return CShort(System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value)
    End Function
	
	''' <summary>
	''' Selects all text in any control that has Text, SelStart and SelLength. The members are bound
	''' at run time (Option Strict Off), and any error, such as a missing member, is ignored by the
	''' handler below.
	''' </summary>
	Public Sub AutoSelectText(ByRef EditControl As Object)
		
		Dim ThisTextLen As Integer
        On Error GoTo ErrorHandler
		
		ThisTextLen = Len(EditControl.Text)
		' A non-zero length counts as True, so an empty box is left as it is.
		If ThisTextLen Then
			EditControl.SelStart = 0 'start at the start of the existing text
			EditControl.SelLength = ThisTextLen 'select all text
		End If
		
		Exit Sub
		
ErrorHandler: 
		'do nothing
		
	End Sub
	
	''' <summary>
	''' Writes the whole shortcut. It validates the input, chooses the file, removes any old file,
	''' writes the [Data] View key, then the [Function] keys of the first checked action, then
	''' QuietMode and Logging, and finally the command line or the dashboard switch text. Every
	''' failure, including invalid data and a cancelled dialog, raises an exception that the Catch
	''' below only logs. Callers learn of invalid data through gbValidForm; after a cancel it stays
	''' True.
	''' </summary>
	Public Sub CreateShortCutGALRINOR(ByVal objSystem As String, ByVal library As String, ByVal View As String, Optional ByVal [type] As String = Nothing)
		
		Dim Temp400 As String
		Dim tempString As String
		Dim pcFullFileName As String
        Dim File As String
        Dim saveas As Windows.Forms.SaveFileDialog
		Dim FirstPart As String
        Dim x As String
        Dim typ As String = ""

        Try
            ' IsValidData shows its own message and focuses the offending box, so only the flag
            ' matters here.
            gbValidForm = IsValidData()

            If gbValidForm = False Then
                Throw New ArgumentException("gbValidForm is False")
            End If

            If DashboardMode Then
                ' In dashboard mode there is no dialog; the file is a temporary file that is
                ' deleted again below.
                File = CreateTempFile("~VP")
            Else
                '        Setting debug print by default
                Temp400 = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                tempString = "Path to desktop: " + Temp400
                DebugPrint(tempString)

                '        Setting desktop as initial directory for saving
                saveas = New Windows.Forms.SaveFileDialog
                saveas.OverwritePrompt = True
                saveas.CheckPathExists = True
                saveas.RestoreDirectory = True
                saveas.Filter = "ViewPoint shortcut file|*.galrinor"
                ' Presetting the full path opens the dialog on the desktop with the object name as
                ' the suggested file name.
                saveas.FileName = Temp400 + "\" + View
                saveas.DefaultExt = "galrinor"
                saveas.AddExtension = True
                ' The object type decides which type-specific filter follows the plain .galrinor
                ' filter; unlisted types get only the .galrinor filter. Because the .galrinor filter stays
                ' first, it is the default choice.
                tempString = [type]
                ' The type is compared exactly and case matters; Nothing or an unlisted type
                ' leaves the single .galrinor filter.
                Select Case tempString
                    Case "SQLVIEW", "SQLVIEWP", "SQLVIEWM", "SQLVIEWMP", "SQLTBLV", "SQLSCRV", "SQLSCRVP", "SQLTBLC"
                        saveas.Filter = saveas.Filter & "|ViewPoint view shortcut file|*.vptview"
                    Case "SQLRPT", "SQLRPTC"
                        saveas.Filter = saveas.Filter & "|ViewPoint report shortcut file|*.vptreport"
                    Case "SQLDASH"
                        saveas.Filter = saveas.Filter & "|ViewPoint dashboard shortcut file|*.vptdash"
                    Case "SQLSCRIPT", "SQLSCRIPTP"
                        saveas.Filter = saveas.Filter & "|ViewPoint script shortcut file|*.vptscript"
                    Case "SQLAPP"
                        saveas.Filter = saveas.Filter & "|ViewPoint application shortcut file|*.vptapp"
                End Select
                ' Cancel or close raises an exception, so nothing is written and the Catch only
                ' logs the message.
                If saveas.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Throw New ArgumentException("User may have cancelled save as dialog.")
                End If

                File = saveas.FileName
                saveas = Nothing
            End If

            ' WritePrivateProfileString only adds or replaces keys, so without this delete, keys
            ' left from an earlier shortcut in the same file (an old EmailAddress, say) would
            ' remain beside the new ones.
            DeleteFile(File)

            ' For example, system "S1", library "LIB1" and view "V1" give "S1/LIB1/V1" under
            ' [Data] View.
            Temp400 = objSystem & "/" & library & "/" & View
            FirstPart = "Data"
            tempString = "View"
            Dim i As Int16 = WritePrivateProfileString(FirstPart, tempString, Temp400, File)
            Temp400 = Nothing

            Dim switchCounter As Int16
            ' Only the first checked action is written; the Exit For after the Select Case stops
            ' the loop once one action is handled.
            For switchCounter = SWITCH_V_VIEW To SWITCH_N_DESIGN
                If optSwitch(switchCounter).Checked Then
                    Select Case switchCounter
                        Case SWITCH_V_VIEW
                            FirstPart = "Function"
                            tempString = "Option"
                            x = "VIEW"
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            ' With no window title, Exit For leaves the loop straight away, so no
                            ' Title key is written and the code goes on to QuietMode.
                            If Len(txtWinTitle.Text) <= 0 Then Exit For
                            x = "Data"
                            tempString = "Title"
                            FirstPart = txtWinTitle.Text
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            txtWinTitle.Text = FirstPart
                        Case SWITCH_A_ASPRT
                            FirstPart = "Function"
                            tempString = "Option"
                            x = "AS400_PRINT"
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            x = "Function"
                            tempString = "OutQ"
                            ' The queue is written as the combo text: "Default", "Prompt", "*JOB"
                            ' or a "LIBRARY/QUEUE" entry added by InnerGotAS400object.
                            FirstPart = cboOutQ.Text
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            cboOutQ.Text = FirstPart
                        Case SWITCH_I_PCPRT
                            FirstPart = "Function"
                            tempString = "Option"
                            x = "PC_PRINT"
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            x = "Function"
                            tempString = "Printer"
                            FirstPart = cboPCPrinter.Text
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            cboPCPrinter.Text = FirstPart
                            ' For a dashboard only Option and Printer are written; SizeToFit and
                            ' Orientation are skipped, matching the controls hidden on that panel.
                            If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard Then Exit For
                            If chkSizeToPage.CheckState = System.Windows.Forms.CheckState.Checked Then
                                FirstPart = "Function"
                                tempString = "SizeToFit"
                                x = "Y"
                                i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            Else
                                x = "Function"
                                tempString = "SizeToFit"
                                FirstPart = "N"
                                i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            End If
                            ' Portrait only when the first orientation button is checked; in every
                            ' other case, including neither button checked, "L" is written.
                            If optOrientation(0).Checked Then
                                FirstPart = "Function"
                                tempString = "Orientation"
                                x = "P"
                                i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            Else
                                x = "Function"
                                tempString = "Orientation"
                                FirstPart = "L"
                                i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            End If
                        Case SWITCH_B_ASFILE
                            FirstPart = "Function"
                            tempString = "Option"
                            x = "AS400_FILE"
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            x = "Function"
                            tempString = "Library"
                            ' Library, file, member and record limit are written as typed.
                            ' IsValidData has already kept MaxRecords at 9999 or below.
                            FirstPart = txtLibraryName.Text
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            txtLibraryName.Text = FirstPart
                            FirstPart = "Function"
                            tempString = "File"
                            x = cboASFile.Text
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            cboASFile.Text = x
                            x = "Function"
                            tempString = "Member"
                            FirstPart = txtMemberName.Text
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            txtMemberName.Text = FirstPart
                            FirstPart = "Function"
                            tempString = "MaxRecords"
                            x = txtMaxASRecs.Text
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            txtMaxASRecs.Text = x
                        Case SWITCH_D_PCFILE
                            x = "Function"
                            tempString = "Option"
                            FirstPart = "PC_FILE"
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            ' The first PC-file button means the PC target and any other state
                            ' means the host target, the same rule cmdBrowse_Click uses.
                            If optPCFile(0).Checked Then
                                FirstPart = "Function"
                                tempString = "Target"
                                x = "PC"
                                i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            Else
                                x = "Function"
                                tempString = "Target"
                                FirstPart = "AS400"
                                i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            End If
                            ' A blank file name is stored as "Prompt", which the hint says makes
                            ' the shortcut ask for a file when it runs. The box then shows
                            ' "Prompt" too.
                            If Len(txtPCFile.Text) = 0 Then txtPCFile.Text = "Prompt"
                            FirstPart = "Function"
                            tempString = "File"
                            x = txtPCFile.Text
                            i = WritePrivateProfileString(FirstPart, tempString, x, File)
                            txtPCFile.Text = x
                            x = "Function"
                            tempString = "FileType"
                            ' The combo text is looked up in the description array, since the format
                            ' lists skip blank entries and the combo index need not match the array.
                            FirstPart = arrFormatName(Array.IndexOf(arrFormatDesc, cboPCFileType.Text))
                            i = WritePrivateProfileString(x, tempString, FirstPart, File)
                            tempString = "Function"
                            x = "MaxRecords"
                            FirstPart = txtMaxPCRecs.Text
                            i = WritePrivateProfileString(tempString, x, FirstPart, File)
                            txtMaxPCRecs.Text = FirstPart
                        Case SWITCH_E_EMAIL
                            FirstPart = "Function"
                            x = "Option"
                            tempString = "EMAIL"
                            i = WritePrivateProfileString(FirstPart, x, tempString, File)
                            tempString = "Function"
                            x = "EmailAddress"
                            FirstPart = txtEmailAddr.Text
                            i = WritePrivateProfileString(tempString, x, FirstPart, File)
                            txtEmailAddr.Text = FirstPart
                            FirstPart = "Function"
                            x = "EmailSubject"
                            tempString = txtEmailSubj.Text
                            i = WritePrivateProfileString(FirstPart, x, tempString, File)
                            txtEmailSubj.Text = tempString
                            tempString = "Function"
                            x = "EmailMessage"
                            FirstPart = txtEmailText.Text
                            i = WritePrivateProfileString(tempString, x, FirstPart, File)
                            txtEmailText.Text = FirstPart
                            ' typ holds the format code, for example "*PDF", for both the file
                            ' name extension below and the EmailFileType key.
                            typ = arrFormatName(Array.IndexOf(arrFormatDesc, cboEmailType.Text))
                            ' Only dashboards and scripts get an extension added. For every other
                            ' object type the name is written exactly as typed.
                            If Not tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard And Not tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Script Then
                                FirstPart = "Function"
                                x = "EmailFileName"
                                tempString = txtEmailFileName.Text
                                i = WritePrivateProfileString(FirstPart, x, tempString, File)
                                txtEmailFileName.Text = tempString
                            Else
                                Temp400 = txtEmailFileName.Text
                                ' A name that already has a dot is kept. Otherwise, for example,
                                ' "SALES" with "*PDF" becomes "SALES.PDF", and "*TEXT" or "*RPT"
                                ' from the fixed list fall to Case Else and give ".TXT".
                                If InStr(Temp400, ".") = 0 Then
                                    Select Case typ
                                        Case "*HTML"
                                            Temp400 = Temp400 & ".HTML"
                                        Case "*PDF"
                                            Temp400 = Temp400 & ".PDF"
                                        Case "*RTF"
                                            Temp400 = Temp400 & ".RTF"
                                        Case "*TXT"
                                            Temp400 = Temp400 & ".TXT"
                                        Case "*VPC"
                                            Temp400 = Temp400 & ".VPC"
                                        Case "*XLS"
                                            Temp400 = Temp400 & ".XLS"
                                        Case Else
                                            Temp400 = Temp400 & ".TXT"
                                    End Select
                                End If
                                tempString = "Function"
                                x = "EmailFileName"
                                i = WritePrivateProfileString(tempString, x, Temp400, File)
                            End If
                            x = "Function"
                            tempString = "EmailFileType"
                            ' EmailFileType is written for every object type, after the file name.
                            i = WritePrivateProfileString(x, tempString, typ, File)
                        Case SWITCH_N_DESIGN
                            tempString = "Function"
                            x = "Option"
                            FirstPart = "DESIGN"
                            i = WritePrivateProfileString(tempString, x, FirstPart, File)
                    End Select
                    Exit For
                End If
            Next
            ' QuietMode and Logging are written whatever action was chosen, including when the
            ' view case left the loop early.
            If chkSwitch_Q.CheckState = Windows.Forms.CheckState.Checked Then
                FirstPart = "Function"
                x = "QuietMode"
                tempString = "Y"
                i = WritePrivateProfileString(FirstPart, x, tempString, File)
            Else
                tempString = "Function"
                x = "QuietMode"
                FirstPart = "N"
                i = WritePrivateProfileString(tempString, x, FirstPart, File)
            End If
            FirstPart = "Function"
            x = "Logging"
            tempString = "N"
            i = WritePrivateProfileString(FirstPart, x, tempString, File)
            If DashboardMode Then
                ' GetGALRINORSwitches reads the finished file, so it must run after every Function key
                ' above has been written. In dashboard mode the switches are handed back through
                ' DashboardAction and the temporary file is not kept.
                DashboardAction = GetGALRINORSwitches(File)
                DeleteFile(File)
            Else
                ' GetGALRINORSwitches reads the keys already in the file, so the Switches value is
                ' built from them. The command is the quoted path to the executable in the
                ' application's folder, a space, then that switch text.
                pcFullFileName = """" & My.Application.Info.DirectoryPath & "\ViewPoint.exe"" " & GetGALRINORSwitches(File)
                tempString = "Command"
                x = "Switches"
                i = WritePrivateProfileString(tempString, x, pcFullFileName, File)
            End If
            '    write null string to end of file to delete previous empty end of line
            x = ""
            tempString = ""
            FirstPart = ""
            typ = ""
            ' With section, key and value all null, the Win32 call flushes its cached copy of the
            ' file to disk.
            i = WritePrivateProfileString(vbNullString, vbNullString, vbNullString, File)
        Catch ex As Exception
            ' typ is reused only as the text passed to DebugPrint; nothing is rethrown.
            typ = "Error occurred in CreateShortCutGALRINOR"
            DebugPrint(typ)
            typ = ex.Message
            DebugPrint(typ)
        End Try
    End Sub

    ''' <summary>
    ''' Hides every action panel so that optSwitch_CheckedChanged can show just the one for the
    ''' newly checked action.
    ''' </summary>
    Private Sub InitSwitches()
        Dim x As Int16
        For x = 0 To 6
            fraSwitch(x).Visible = False
        Next
    End Sub
	
    ''' <summary>
    ''' Checks only the fields of the checked action; view, host print, PC print and design have no
    ''' checks. Each failure shows an error box, focuses the field and sets the result to False. A
    ''' comma in the subject or message returns at once, but an address failure goes on to check the
    ''' subject and message as well. On a run-time error the result keeps the value it had when the
    ''' error happened.
    ''' </summary>
    Public Function IsValidData() As Boolean
        Dim X, Y As Int16
        Dim sTemp As String
        Dim msg As String
        Dim InvalidChar As String

        ' Includes the comma, backslash and apostrophe, so any address containing one of them is
        ' rejected.
        InvalidChar = "!%^&*=+{}[]|\'/?>,<"
        IsValidData = True

        On Error GoTo ErrorHandler

        For Y = 0 To 6
            If optSwitch(Y).Checked Then
                Select Case Y
                    Case SWITCH_A_ASPRT
                    Case SWITCH_I_PCPRT
                    Case SWITCH_B_ASFILE
                        ' Val reads leading digits only. "12000" fails the check, while "abc"
                        ' gives 0 and passes; the KeyPress handlers already keep the box to
                        ' digits.
                        If Val(txtMaxASRecs.Text) > 9999 Then
                            msg = "The maximum # of records to create cannot be greater than 9999."
                            safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                            txtMaxASRecs.Focus()
                            IsValidData = False
                        End If
                    Case SWITCH_D_PCFILE
                        If Val(txtMaxPCRecs.Text) > 9999 Then
                            msg = "The maximum # of records to create cannot be greater than 9999."
                            safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                            txtMaxPCRecs.Focus()
                            IsValidData = False
                        End If
                    Case SWITCH_E_EMAIL
                        sTemp = txtEmailAddr.Text
                        ' Scans whichever string is shorter, either the invalid characters or the
                        ' address; both ways stop at the first match. For "a/b" (3 characters,
                        ' fewer than the 19 invalid ones) each address character is looked up and
                        ' "/" is reported.
                        If Len(sTemp) > Len(InvalidChar) Then
                            For X = 1 To Len(InvalidChar)
                                If InStr(sTemp, Mid(InvalidChar, X, 1)) > 0 Then
                                    msg = "E-mail address contains one or more invalid characters (" & Mid(InvalidChar, X, 1) & ")."
                                    safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                                    txtEmailAddr.Focus()
                                    IsValidData = False
                                    Exit For
                                End If
                            Next
                        Else
                            For X = 1 To Len(sTemp)
                                If InStr(InvalidChar, Mid(sTemp, X, 1)) > 0 Then
                                    msg = "E-mail address contains one or more invalid characters (" & Mid(sTemp, X, 1) & ")."
                                    safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                                    txtEmailAddr.Focus()
                                    IsValidData = False
                                    Exit For
                                End If
                            Next
                        End If
                        If InStr(txtEmailSubj.Text, ",") > 0 Then
                            msg = "The subject line may NOT contain a comma."
                            safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                            txtEmailSubj.Focus()
                            IsValidData = False
                            Exit Function
                        End If
                        If InStr(txtEmailText.Text, ",") > 0 Then
                            msg = "The message text may NOT contain a comma."
                            safeMsgBox(msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                            txtEmailText.Focus()
                            IsValidData = False
                            Exit Function
                        End If
                End Select
            End If
        Next Y

        Exit Function

ErrorHandler:
        msg = "Error occurred in IsValidData"
        DebugPrint(msg)
        Exit Function
    End Function
	
	''' <summary>
	''' Fills both format combos and the host copy arrays. With bIsCRO True it uses a fixed list of
	''' six formats; otherwise it takes the object's own PC format lists. Entries whose name and
	''' description are both blank stay in the arrays but are left out of the combos, so combo
	''' positions can differ from array positions. It selects the first item in each combo, so at
	''' least one entry must be non-blank.
	''' </summary>
	Private Sub LoadFileTypes(ByVal bIsCRO As Boolean)
		Dim i As Int16
        Dim json As Boolean = False
        Dim formatProgress As Int32

        cboPCFileType.Items.Clear()
        cboEmailType.Items.Clear()

        If bIsCRO Then
            ReDim arrFormatName(5)
            ReDim arrFormatDesc(5)
            arrFormatName(0) = "*HTML"
            arrFormatDesc(0) = "HTML (*.html)"
            arrFormatName(1) = "*PDF"
            arrFormatDesc(1) = "Adobe PDF (*.pdf)"
            arrFormatName(2) = "*RTF"
            arrFormatDesc(2) = "Rich text (*.rtf)"
            arrFormatName(3) = "*TEXT"
            arrFormatDesc(3) = "Text only (*.txt)"
            arrFormatName(4) = "*XLS"
            arrFormatDesc(4) = "EXCEL (*.xls)"
            arrFormatName(5) = "*RPT"
            arrFormatDesc(5) = "Crystal Report (*.rpt)"
        Else
            ShowProcessing(json, formatProgress, 0)
            '        these names/desc come from DDSharp
            arrFormatName = CType(tmpViewObj.GetPCFormatNames.Clone(), String())
            arrFormatDesc = CType(tmpViewObj.GetPCFormatDesc.Clone(), String())
        End If
        ' Both copies are sized from the name array; blank slots stay Nothing because only
        ' non-blank entries are copied.
        ReDim arr400FormatName(UBound(arrFormatName))
        ReDim arr400FormatDesc(UBound(arrFormatName))
		For i = 0 To UBound(arrFormatName)
            If Len(Trim(arrFormatDesc(i))) > 0 Or Len(Trim(arrFormatName(i))) > 0 Then
                cboPCFileType.Items.Add(arrFormatDesc(i))
                cboEmailType.Items.Add(arrFormatDesc(i))
                arr400FormatName(i) = arrFormatName(i)
                arr400FormatDesc(i) = arrFormatDesc(i)
            End If
        Next
		cboPCFileType.SelectedIndex = 0
		cboEmailType.SelectedIndex = 0
	End Sub
	
	''' <summary>
	''' Prepares the e-mail panel the first time it is selected: builds the address hint, sets the
	''' attachment name to the object name, and loads the formats if the PC-file panel has not
	''' already done so. Both panels use cboPCFileType.Tag as the loaded-formats flag, and
	''' dashboards get the fixed list.
	''' </summary>
	Private Sub SwitchToEMail()
        Dim x As String
		
		If optSwitch(SWITCH_E_EMAIL).Tag <> "Y" Then
			x = "E-mail address(es) example:" & vbCrLf & vbCrLf
			x = x & "anna@mail.example; cc:ben@mail.example; bcc:me@office.example; MAILGROUPS(distribs)" & vbCrLf & vbCrLf
			x = x & "E-mail addresses must be separated by a semi-colon."
			' The sentence about the MAILGROUPS member is added for every object type except
			' dashboards.
			If Not tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard Then x = x & " The DISTRIBS member in the System i source file *LIBL/MAILGROUPS will be opened and the records in it will be processed in addition to the specified addresses (if any)."
			sHint(SWITCH_E_EMAIL) = x
			txtEmailFileName.Text = objName
			optSwitch(SWITCH_E_EMAIL).Tag = "Y"
            If cboPCFileType.Tag <> "Y" Then
                LoadFileTypes(tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard)
                cboPCFileType.Tag = "Y"
            End If
		End If
	End Sub
	
	''' <summary>
	''' Prepares the PC-file panel the first time it is selected. It sets a default desktop path
	''' named after the object with .TXT, and loads the formats unless the e-mail panel already did.
	''' Dashboards hide the PC/host target buttons and use the fixed list.
	''' </summary>
	Private Sub SwitchToPCFile()
		Dim tempString As String
		Dim DesktopPath As String
		
		tempString = ""
		If optSwitch(SWITCH_D_PCFILE).Tag <> "Y" Then
			tempString = "If file is left blank, a prompt is displayed when you run the shortcut."
			tempString = tempString & " To create all records, leave 'Max. # of records to create' as 0 (zero)."
			sHint(SWITCH_D_PCFILE) = tempString
			DesktopPath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
			txtPCFile.Text = DesktopPath + "\" & objName & ".TXT"
			optSwitch(SWITCH_D_PCFILE).Tag = "Y"
			If cboPCFileType.Tag <> "Y" Then
				If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard Then
					optPCFile(0).Visible = False
					optPCFile(1).Visible = False
					LoadFileTypes(True)
				Else
					optPCFile(0).Visible = True
					optPCFile(1).Visible = True
					LoadFileTypes(False)
				End If
				' Checking the PC target raises optPCFile_CheckedChanged. Because LoadFileTypes
				' has already run, the host copy arrays are filled before that handler can replace
				' the list for a client table.
				optPCFile(0).Checked = True
                cboPCFileType.Tag = "Y"
			End If
		End If
	End Sub
	
	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		Me.Close()
	End Sub
	
	Private Sub cboASFile_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboASFile.TextChanged

		Call FormatObjectName(Me.cboASFile, 0)
	End Sub


	Private Sub cboASFile_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboASFile.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		Call FormatObjectName(Me.cboASFile, KeyAscii)

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	''' <summary>
	''' Strips everything from the last dot in the file name, then appends the upper-cased extension
	''' that GetTypeExt returns for the selected format's description.
	''' </summary>
	Private Sub cboPCFileType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboPCFileType.SelectedIndexChanged
		Dim i As Short

		Dim tempString As String = txtPCFile.Text

		i = InStrRev(tempString, ".")
		If i > 0 Then
			tempString = Microsoft.VisualBasic.Left(tempString, i - 1)
		End If

		i = cboPCFileType.SelectedIndex
		txtPCFile.Text = tempString & UCase(GetTypeExt(arrFormatDesc(i)))

	End Sub


	''' <summary>
	''' For the PC target it opens a save dialog whose filters come from the non-blank format
	''' descriptions; the chosen file and filter go back into the box and the combo. For the host
	''' target it shows frmPCdoc as a modal dialog, then selects the format it returned in
	''' gsFileType. Any error is only logged.
	''' </summary>
	Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
		Dim i As Short
		Dim Filter_Renamed As String
		Dim FileType_Renamed As String
		Dim FilterIndex As Integer
        Dim saveas As Windows.Forms.SaveFileDialog
		
		FilterIndex = 0
		Filter_Renamed = ""
        saveas = New Windows.Forms.SaveFileDialog
        saveas.RestoreDirectory = True
		
		On Error GoTo ErrorHandler

		If optPCFile(0).Checked Then
            saveas.OverwritePrompt = True
            saveas.CheckPathExists = True
			For i = 0 To UBound(arrFormatName)
				If Len(Trim(arrFormatDesc(i))) > 0 Then
					FileType_Renamed = GetTypeExt(arrFormatDesc(i))
					If Len(FileType_Renamed) = 0 Then
						FileType_Renamed = "*.*"
					Else
						' The extension from GetTypeExt is prefixed with "*" to form the filter
						' pattern; an empty one gives the "*.*" pattern.
						FileType_Renamed = "*" & FileType_Renamed
					End If
					If Len(Filter_Renamed) > 0 Then
						Filter_Renamed = Filter_Renamed & "|"
					End If
					Filter_Renamed = Filter_Renamed & arrFormatDesc(i) & "|" & FileType_Renamed
					If StrComp(cboPCFileType.Text, arrFormatDesc(i), CompareMethod.Text) = 0 Then
						' Dialog filter indexes start at 1, so array slot i becomes filter i + 1.
						FilterIndex = i + 1
					End If
				End If
			Next 
            ' The filter, initial name and index are set only when more than one format exists
            ' (UBound above 0).
            If UBound(arrFormatName) > 0 Then
                saveas.Filter = Filter_Renamed
                saveas.FileName = txtPCFile.Text
                saveas.FilterIndex = FilterIndex
            End If
            If saveas.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtPCFile.Text = saveas.FileName
                For i = 0 To cboPCFileType.Items.Count - 1
                    ' The chosen filter is mapped back to a description through
                    ' arrFormatDesc(FilterIndex - 1), and that description selects the combo
                    ' entry.
                    If cboPCFileType.Items(i) = arrFormatDesc(saveas.FilterIndex - 1) Then
                        cboPCFileType.SelectedIndex = i
                    End If
                Next
            End If
            saveas = Nothing
		Else
			gsFileType = VBNullString
			With frmPCdoc
				.tmpViewObj = tmpViewObj
				.bShortCut = True
                .ShowDialog(ActiveConnections.COMFormWindow)
			End With
			' WM_NCACTIVATE with a non-zero wParam draws the caption of the COM form window as
			' active again after the modal dialog closes.
			If ActiveConnections.COMFormHwnd Then
				Call SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
			End If
            If Len(gsFileType) > 0 Then
                For i = 0 To cboPCFileType.Items.Count - 1
                    If cboPCFileType.Items(i) = gsFileType Then
                        cboPCFileType.SelectedIndex = i
                    End If
                Next
            End If
		End If
		
		Exit Sub
		
ErrorHandler: 
        Call DebugPrint("Error occurred in cmdBrowse_Click")
	End Sub

    ''' <summary>
    ''' Shows the connection's object dialog to pick a physical data file and member, starting from
    ''' the current library, file and member. Any error raised from ShowOpen onward skips the three
    ''' assignments, so the boxes keep their values.
    ''' </summary>
    Private Sub cmdBrowse400_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse400.Click
        With tmpConnection.SEQUELdialog
            .HelpContextID = CInt(HelpProvider1.GetHelpKeyword(Me))
            On Error GoTo ErrorHandler
            .CancelError = True
            .flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog
            .CallingFormHwnd = Me.Handle.ToInt32
            .DialogTitle = "Select file"
            .objType = "*DBF"
            .objSubtype = "*PF"
            .objDatabase = "*SEQUEL"
            .objLibrary = txtLibraryName.Text
            .objName = cboASFile.Text
            .objMember = txtMemberName.Text
            .objFormat = VBNullString
            .NameLabel = "File:"
            ' The flags are combined with Or so that the centring flag set above is kept.
            .flags = .flags Or SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowPhysicalFilesOnly
            .flags = .flags Or SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowMember
            .flags = .flags Or SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowDataFilesOnly
            .ShowOpen(0)
            txtLibraryName.Text = .objLibrary
            cboASFile.Text = .objName
            txtMemberName.Text = .objMember
        End With
ErrorHandler:
    End Sub

	''' <summary>
	''' Runs its setup only once, guarded by both the static flag and the form Tag. It reads the
	''' selection, creates the object, closes the form if that fails, fills the defaults, enables
	''' only the actions that suit the object type, and requests the output-queue list.
	''' </summary>
	Private Sub frmShortCut_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Static AlreadyActivated As Boolean
		
		If AlreadyActivated = False Then
			AlreadyActivated = True
			
			If Me.Tag <> "Y" Then
                CursorWait
                Dim i As Int16
				
                ' Checking the view action here raises optSwitch_CheckedChanged, which shows panel
                ' 0 and its hint. That path does not use tmpViewObj, which is still unset at this
                ' point.
                optSwitch(SWITCH_V_VIEW).Checked = True

                If DashboardMode = False Then
                    With frmExplorer
                        sysName = .existingSystems(.selExistingSystem)
                        libName = .cboLibrary.Text

                        ' Uses the selected row of the objects tab (0) or the recent tab (1); on
                        ' any other tab the names keep their current values. Either way a row must
                        ' be selected.
                        If frmExplorer.tabExplorer.SelectedIndex = 0 Then
                            objName = .lvwObjects.SelectedItems.Item(0).SubItems(0).Text
                            typName = .lvwObjects.SelectedItems.Item(0).SubItems(1).Text
                        ElseIf frmExplorer.tabExplorer.SelectedIndex = 1 Then
                            objName = .lvwRecent.SelectedItems.Item(0).SubItems(0).Text
                            typName = .lvwRecent.SelectedItems.Item(0).SubItems(1).Text
                        End If
                    End With
                End If
                tmpViewObj = CreateSEQUELobject(sysName, libName, objName, Nothing, "", "", "")
                ' Close comes before CursorReset so the wait cursor is cleared even though the
                ' form is going away.
                If tmpViewObj Is Nothing Then
                    Me.Close()
                    CursorReset(True)
                    Exit Sub
                End If
                txtLibraryName.Text = libName
                cboASFile.Items.Add(objName)
                cboASFile.Items.Add("Prompt")
                cboASFile.SelectedIndex = 0
                txtMemberName.Text = "*FIRST"
                tmpConnection = ActiveConnections.Add(tmpViewObj.ObjectSystem, "", "", "*SEQUEL")
                cboOutQ.Items.Clear()
                cboOutQ.Items.Add("Default")
                cboOutQ.Items.Add("Prompt")
                cboOutQ.Items.Add("*JOB")
                cboOutQ.SelectedIndex = 0
                ' For dashboards and scripts the inner test repeats the outer one, so actions 2, 4
                ' and 5 (PC print, PC file, e-mail) stay enabled and 1, 3 and 6 are disabled. The
                ' view action keeps its checked state.
                If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Dashboard Or tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.script Then 'form
                    optSwitch(SWITCH_V_VIEW).Checked = True
                    For i = 1 To 6
                        Select Case i
                            Case 2, 4, 5
                                If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard Or tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.Script Then 'dashboard
                                    optSwitch(i).Enabled = True
                                Else
                                    optSwitch(i).Enabled = False
                                End If
                            Case Else
                                optSwitch(i).Enabled = False
                        End Select
                    Next
                End If
                ' E-mail stays available only when the connection allows sending.
                If optSwitch(SWITCH_E_EMAIL).Enabled Then
                    optSwitch(5).Enabled = tmpViewObj.SEQUELconnection.AllowEsend
                End If

                CursorReset(True)
                ' Asks for *OUTQ objects in *ALLUSR libraries and tags the request with this
                ' form's handle. Each result arrives through tmpConnection_GotAS400object, which
                ' ignores results carrying any other handle.
                tmpConnection.GetAS400objects("*ALLUSR", "*ALL", "*OUTQ", "", Me.Handle.ToInt32)

                '      set flag
                Me.Tag = "Y"
			End If
		End If
	End Sub
	
	''' <summary>
	''' Detaches the event handler so results arriving after close no longer reach this form. Then
	''' it removes the created object from the connection only when the flag is set, and disposes
	''' the form.
	''' </summary>
	Private Sub frmShortCut_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not tmpConnection Is Nothing Then RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
		If removeSEQUELobjectFlag = True Then
			If Not tmpViewObj Is Nothing Then
                With tmpViewObj
                    .SEQUELconnection.SEQUELobjects.Remove(.ObjectID)
                    .ObjectID = VBNullString
                End With
			End If
		End If
        Me.Dispose()
    End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click

        On Error GoTo ErrorHandler
        ' Both paths reach ErrorHandler. The form closes unless CreateShortCutGALRINOR set gbValidForm
        ' to False.
        gbValidForm = True
        ' Any exception in the call is already handled inside it, so the code reaches ErrorHandler
        ' through the normal flow.
        CreateShortCutGALRINOR(sysName, libName, objName, typName)

ErrorHandler:
        If gbValidForm Then Me.Close()

    End Sub

    ''' <summary>
    ''' Called for both the button being unchecked and the one being checked; only the checked one
    ''' acts. For a client table the PC target (slot 0) gets just rich text and text, and the host
    ''' target (slot 1) restores the list saved in the host copy arrays. Other object types keep
    ''' their list.
    ''' </summary>
    Private Sub optPCFile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Int16

        If eventSender.Checked Then
            Index = GetControlArrayIndex(eventSender)

            If tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.ClientTable Then 'cube
                cboPCFileType.Items.Clear()
                If Index = 0 Then
                    ReDim arrFormatName(1)
                    ReDim arrFormatDesc(1)
                    arrFormatName(0) = "*RTF"
                    arrFormatDesc(0) = "Rich text (*.rtf)"
                    arrFormatName(1) = "*TEXT"
                    arrFormatDesc(1) = "Text only (*.txt)"
                    cboPCFileType.Items.Add(arrFormatDesc(0))
                    cboPCFileType.Items.Add(arrFormatDesc(1))
                Else
                    ReDim arrFormatName(UBound(arr400FormatName))
                    ReDim arrFormatDesc(UBound(arr400FormatName))
                    ' Index is reused as the loop counter here; the target slot is no longer
                    ' needed.
                    For Index = 0 To UBound(arr400FormatName)
                        arrFormatName(Index) = arr400FormatName(Index)
                        arrFormatDesc(Index) = arr400FormatDesc(Index)
                        cboPCFileType.Items.Add(arrFormatDesc(Index))
                    Next
                End If
                cboPCFileType.SelectedIndex = 0
            End If

        End If

    End Sub

    ''' <summary>
    ''' Called for every action button that changes, checked or not; only the newly checked one
    ''' acts. It hides all panels, moves the chosen panel to a fixed spot, prepares that action once
    ''' (Tag "Y"), then shows the panel and its hint.
    ''' </summary>
    Private Sub optSwitch_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Int16

        If eventSender.Checked Then
            Index = GetControlArrayIndex(eventSender)

            CursorWait()

            InitSwitches()

            fraSwitch(Index).Left = 24
            fraSwitch(Index).Top = 204

            Select Case Index
                Case SWITCH_V_VIEW
                    If optSwitch(Index).Tag <> "Y" Then
                        Dim tempString As String
                        tempString = "Run the view directly and prompt for any run-time variables."
                        tempString = tempString & " Type in a new window title caption if desired."
                        sHint(Index) = tempString
                        optSwitch(Index).Tag = "Y"
                    End If
                Case SWITCH_A_ASPRT
                    If optSwitch(Index).Tag <> "Y" Then
                        Dim newHint As String
                        newHint = "If output queue is 'Default', then use outq specified in user defaults."
                        sHint(Index) = newHint
                        optSwitch(Index).Tag = "Y"
                    End If
                Case SWITCH_I_PCPRT
                    If optSwitch(Index).Tag <> "Y" Then
                        Dim tempString As String
                        Dim i As Integer
                        tempString = "Choose the windows printer you would like to use."
                        If Not tmpViewObj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.dashboard Then 'not dash
                            tempString = tempString & " You may also choose the page orientation."
                            _lblOption_15.Visible = True
                            optOrientation(0).Visible = True
                            optOrientation(1).Visible = True
                            chkSizeToPage.Visible = False
                        Else
                            _lblOption_15.Visible = False
                            optOrientation(0).Visible = False
                            optOrientation(1).Visible = False
                            chkSizeToPage.Visible = False
                        End If
                        sHint(Index) = tempString
                        ' The printer list is "Default", "Prompt", then every installed printer,
                        ' with "Default" selected.
                        cboPCPrinter.Items.Clear()
                        cboPCPrinter.Items.Add("Default")
                        cboPCPrinter.Items.Add("Prompt")
                        For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                            cboPCPrinter.Items.Add(System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i))
                        Next
                        cboPCPrinter.SelectedIndex = 0
                        optSwitch(Index).Tag = "Y"
                    End If
                Case SWITCH_B_ASFILE
                    If optSwitch(Index).Tag <> "Y" Then
                        Dim tempString As String
                        tempString = "To create all records, leave 'Max. # of records to create' as 0 (zero)."
                        sHint(Index) = tempString
                        optSwitch(Index).Tag = "Y"
                    End If
                Case SWITCH_D_PCFILE
                    Call SwitchToPCFile()
                Case SWITCH_E_EMAIL
                    Call SwitchToEMail()
                Case SWITCH_N_DESIGN
                    If optSwitch(Index).Tag <> "Y" Then
                        Dim tempString As String
                        tempString = "Choosing this option opens the view in design mode. No other options are allowed."
                        sHint(Index) = tempString
                        optSwitch(Index).Tag = "Y"
                    End If
            End Select

            ' Design has no options, so its panel is left hidden and only its hint shows.
            If Index <> SWITCH_N_DESIGN Then fraSwitch(Index).Visible = True
            lblHint.Text = sHint(Index)
            CursorReset(False)
        End If

    End Sub
	
	''' <summary>
	''' The connection is shared, so events for requests made by other forms are dropped by
	''' comparing EventTarget with this form's handle. Events raised on another thread are passed to
	''' the form's thread with Invoke before any combo is changed.
	''' </summary>
	Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object
		If EventTarget <> Me.Handle.ToInt32 Then Exit Sub
        If Me.InvokeRequired Then
            Me.Invoke(New GotAS400objectDelegate(AddressOf Me.InnerGotAS400object), New Object() {library, objectName, ObjectType})
        Else
            InnerGotAS400object(library, objectName, ObjectType)
        End If
    End Sub
	
	''' <summary>
	''' Adds each output queue as "LIBRARY/NAME" to the queue combo; an empty name or any other
	''' object type changes nothing.
	''' </summary>
	Private Sub InnerGotAS400object(ByRef library As String, ByRef objectName As String, ByRef ObjectType As String)
		' may be passed "" to indicate it is done...force form update.

		If Len(objectName) <= 0 Then
			Exit Sub
		End If

        Select Case ObjectType
            Case "*OUTQ"
                cboOutQ.Items.Add(library & "/" & objectName)
        End Select

    End Sub
	
	Private Sub txtEmailFileName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEmailFileName.TextChanged

		Call FormatObjectName(Me.txtEmailFileName, 0)
	End Sub


	Private Sub txtEmailFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailFileName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		' FormatObjectName can change KeyAscii; the key is replaced by the result, and zero marks
		' the event handled so nothing is typed.
		Call FormatObjectName(Me.txtEmailFileName, KeyAscii)

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub


	Private Sub txtLibraryName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLibraryName.TextChanged

		Call FormatObjectName(Me.txtLibraryName, 0)
	End Sub


	Private Sub txtLibraryName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLibraryName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		Call FormatObjectName(Me.txtLibraryName, KeyAscii)

		eventArgs.KeyChar = Chr(KeyAscii)

		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub


	''' <summary>
	''' Selecting the whole number on entry lets the user overwrite the record limit by typing.
	''' </summary>
	Private Sub txtMaxASRecs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxASRecs.Enter
		Call AutoSelectText(txtMaxASRecs)
	End Sub


	Private Sub txtMaxASRecs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxASRecs.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		' Printable characters other than digits are refused with a beep. For example 'a' (97) is
		' refused, '5' (53) is kept, and Backspace (8) is below 32 and passes.
		If KeyAscii >= 32 And KeyAscii <> 20 Then
			If KeyAscii < 48 Or KeyAscii > 57 Then
				KeyAscii = 0
				Beep()
			End If
		End If

		eventArgs.KeyChar = Chr(KeyAscii)

		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub


	Private Sub txtMaxPCRecs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxPCRecs.Enter
		Call AutoSelectText(txtMaxPCRecs)
	End Sub


	Private Sub txtMaxPCRecs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxPCRecs.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		' Same digit-only rule as the host record limit: 'x' (120) beeps and is dropped, while '0'
		' (48) through '9' (57) pass.
		If KeyAscii >= 32 And KeyAscii <> 20 Then
			If KeyAscii < 48 Or KeyAscii > 57 Then
				KeyAscii = 0
				Beep()
			End If
		End If

		eventArgs.KeyChar = Chr(KeyAscii)

		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub


	Private Sub txtMemberName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMemberName.TextChanged
		Call FormatObjectName(Me.txtMemberName, 0)
	End Sub


	Private Sub txtMemberName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMemberName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		Call FormatObjectName(Me.txtMemberName, KeyAscii)

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

    ''' <summary>
    ''' F1 shows help for the focused control's keyword, or the form's keyword when that is missing
    ''' or blank. Every other key goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim handled As Boolean
        If keyData = Keys.F1 Then
            Dim helpKeyword As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If helpKeyword Is Nothing OrElse helpKeyword.Trim().Length = 0 Then
                helpKeyword = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(helpKeyword)
            handled = True
        Else
            handled = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return handled
    End Function

End Class
