' Shows a host job log either as a colour-coded tree or as a single first-level error message with
' optional second-level detail, reading both through a connection obtained from ActiveConnections.
' ShowJoblog stores the system, marker and mode, then loads the tree through GetJobLog or sizes
' the message panel, and finally shows the form modally or modelessly. Each log entry is wrapped
' into one or more root nodes by WordWrapMsg, which measures lines with two hidden text boxes.
' Only the last node of an entry carries a Tag (a 9-character key followed by the text), and
' expandNode, RecalcWordWrapping and AddFormattedMessage all depend on that layout. Printing and
' clipboard copy both flatten the tree through PrintTreeView.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data.SEQUELconnection
Imports SEQUEL.Data
Imports System.Threading
Friend Class frmJobLog
	Inherits System.Windows.Forms.Form
	
	Public LogSystem As String
	''' <summary>
	''' True means newest first: GetJobLog then reads backward from "0", and the
	''' Ascending/Descending menu checks mirror this flag.
	''' </summary>
	Public SortOrder As Boolean
    Private sqConnection As SEQUELconnection
	''' <summary>
	''' Marker of the log position to read from; in the first-level mode a value of nine zeros
	''' disables the second-level button.
	''' </summary>
	Public JobMrk As String
	
	''' <summary>
	''' Set on entry to ShowJoblog and cleared in FormClosing, so it reads True only while the form
	''' is in use.
	''' </summary>
	Public ShowingJobLog As Boolean
	
	''' <summary>
	''' Only FullLog makes the Resize handler re-wrap the tree.
	''' </summary>
	Private mvarFormType As modDesignCommon.Enum_LogType
	
	''' <summary>
	''' Fetches the detail for JobMrk, places it under the first-level label, and grows the form by
	''' the extra wrapped lines; the button is then disabled so the form cannot grow twice.
	''' </summary>
	Private Sub cmd2ndLevel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd2ndLevel.Click
		' Any failure jumps to the end and is reported, and the steps that already ran stay applied.
		On Error GoTo cmd2ndLevel_Click_Err
		
		Dim MsgMsg As String
		Dim RptMsg As String
		Dim MsgType As String
		Dim i As Integer
        Dim MsgNo As String = ""
		
        sqConnection = Nothing
        sqConnection = ActiveConnections.Add(LogSystem, "", "", "*SEQUEL")
		
		' The reply is fixed-position: the first 5 characters give a length, characters 11-12 are
		' the type code, 13-19 the message number, and the text starts after the length. For
		' example, a prefix of "00030" makes the text start at position 50.
		MsgMsg = sqConnection.GetJobLogMsg(JobMrk)
		MsgType = sqConnection.ConvertMsgType(Mid(MsgMsg, 11, 2))
		MsgNo = Mid(MsgMsg, 13, 7)
		RptMsg = Trim(Mid(MsgMsg, 20 + Val(Microsoft.VisualBasic.Left(MsgMsg, 5))))
		
		' A leading "&N" is removed first so the detail does not open with a blank line; the
		' remaining " &P " and "&N" markers become line breaks.
		If InStr(RptMsg, "&N") = 1 Then RptMsg = Trim(Mid(RptMsg, 3))
		
		RptMsg = Replace(RptMsg, " &P ", vbNewLine, 1, -1, CompareMethod.Text)
		RptMsg = Replace(RptMsg, "&N", vbNewLine, 1, -1, CompareMethod.Text)
		
		lblSecondLevel.Text = RptMsg
		lblSecondLevel.Top = lblJobLog.Top + lblJobLog.Height
		
		_txtWordWrap_0.Width = lblSecondLevel.Width
		
		' The growth is one text height per wrapped line beyond the first, plus the label's own
		' height; four wrapped lines give UBound 3, so 3 × line height + label height. Box 0 was
		' just given the label's width so the wrap matches what the label shows.
		i = (UBound(WordWrapMsg(RptMsg, 0)) * UpgradeSupport.TextHeight(lblSecondLevel, "X")) + lblSecondLevel.Height
		
		AcceptButton = cmdOK
		cmd2ndLevel.Enabled = False
		lblSecondLevel.Visible = True
		Me.Height = Me.Height + i
		
		Exit Sub
cmd2ndLevel_Click_Err: 
		MsgBox(Err.Description, MsgBoxStyle.Exclamation)
	End Sub
	
	''' <summary>
	''' Raises the ignore flag both on objDesigner, when there is one, and in the shared
	''' IgnoreJobLogMsg before closing.
	''' </summary>
	Private Sub cmdIgnore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIgnore.Click
		If Not objDesigner Is Nothing Then
			objDesigner.IgnoreJobLogMsg = True
		End If
		IgnoreJobLogMsg = True
		Me.Close()
	End Sub
	
	Private Sub frmJobLog_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
	End Sub
	
	''' <summary>
	''' Closes frmStart when the startup form is loaded, whichever way the form was closed, then
	''' releases the form.
	''' </summary>
	Private Sub frmJobLog_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If startupFormLoaded Then
			frmStart.Close()
		End If
		Me.Dispose()
	End Sub
	
	''' <summary>
	''' Hides the base Close, so Me.Close() inside this class closes frmStart too when the startup
	''' form is loaded.
	''' </summary>
	Private Sub Close()
		MyBase.Close()
		If startupFormLoaded Then
			frmStart.Close()
		End If
	End Sub
	
	Private Sub tvwLog_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwLog.NodeMouseClick
		Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
		expandNode(Node)
	End Sub
	
	''' <summary>
	''' Rebuilds the tree from up to 50 entries. Each entry is laid out as a 2-character type code,
	''' a 9-character key (characters 3-11), and the text from character 12.
	''' </summary>
	Public Sub GetJobLog()
		On Error GoTo GetJobLog_Err
		
		Dim Msg() As String
		Dim i As Short
		Dim j As Short
		Dim ret As Boolean
		Dim MsgMsg As String
		Dim MsgNo As String
		Dim MsgType As String
		Dim RptMsg As Object
		Dim tn As System.Windows.Forms.TreeNode
		
		' The load is skipped only when both the marker is non-numeric and no system is set.
		If Not IsNumeric(JobMrk) And LogSystem = vbNullString Then Exit Sub
		
		CursorWait()
		
		System.Windows.Forms.Application.DoEvents()
		
		tvwLog.Nodes.Clear()
		
		' Descending reads backward from "0" regardless of JobMrk, while ascending reads forward
		' from JobMrk.
		If SortOrder Then
			Msg = sqConnection.GetJobLog("0", JobLogSequence.Backward, 50)
		Else
			Msg = sqConnection.GetJobLog(JobMrk, JobLogSequence.Forward, 50)
		End If
		
		For i = 0 To UBound(Msg)
			MsgType = sqConnection.ConvertMsgType(Microsoft.VisualBasic.Left(Msg(i), 2))
			MsgNo = Mid(Msg(i), 3, 9)
			MsgMsg = Mid(Msg(i), 12)
			
			RptMsg = WordWrapMsg(MsgMsg, 1)
			
			' Every wrapped line becomes a root node; continuation lines get three spaces of
			' indent and all lines take the entry's colour.
			For j = 0 To UBound(RptMsg)
				If j > 0 Then RptMsg(j) = "   " & RptMsg(j)
				tn = tvwLog.Nodes.Add("J" & CStr(i) & CStr(j), RptMsg(j))
				
				Select Case MsgType
					Case "Escape" 'Error Message
						tn.ForeColor = ColorTranslator.FromOle(&HFF) 'Red
					Case "Completion" 'Job Log Title
						tn.ForeColor = ColorTranslator.FromOle(&H8000) 'Green
					Case "Request" 'Warning Message
						tn.ForeColor = ColorTranslator.FromOle(&H808000) 'Teal
					Case "Notify", "Diagnostic"
						tn.ForeColor = ColorTranslator.FromOle(&HFF00FF) 'Magenta
					Case Else
						tn.ForeColor = System.Drawing.Color.Black
				End Select
			Next 
			
			' The Tag lands only on the entry's last line node, so the earlier lines keep empty
			' tags. Left(Tag, 9) is the key used by expandNode, and Mid(Tag, 10) is the text that
			' RecalcWordWrapping re-wraps.
			tn.Tag = MsgNo & MsgMsg
		Next 
		
		CursorReset(True)
		
		Exit Sub
GetJobLog_Err: 
		CursorReset(True)
	End Sub
	
	''' <summary>
	''' Adds the detail text as child lines of parentNode. Empty segments between "&amp;N" markers
	''' produce nothing.
	''' </summary>
	Public Sub AddFormattedMessage(ByRef parentNode As System.Windows.Forms.TreeNode, ByRef Msg As String)
		Dim tmpStr As Object
		Dim tmpTxt As Object
		Dim i, j As Short
		
		tmpStr = Split(Msg, "&N")
		
		For i = 0 To UBound(tmpStr)
			If (tmpStr(i) <> vbNullString) Then
				tmpStr(i) = Replace(tmpStr(i), " &P ", vbNewLine & vbNewLine)
				tmpStr(i) = Replace(tmpStr(i), " &p ", vbNewLine & vbNewLine)
				' " &P " becomes a blank line and " &B " a new line indented by four spaces, in
				' either letter case, before wrapping with box 0.
				tmpStr(i) = Replace(tmpStr(i), " &B ", vbNewLine & Space(4))
				tmpStr(i) = Replace(tmpStr(i), " &b ", vbNewLine & Space(4))
				tmpTxt = WordWrapMsg(tmpStr(i), 0)
				For j = 0 To UBound(tmpTxt)
					tmpTxt(j) = Trim(tmpTxt(j))
					If j > 0 Then tmpTxt(j) = Space(4) & tmpTxt(j)
					' The parent is looked up by name across the whole tree and the first match
					' receives the line.
					tvwLog.Nodes.Find(parentNode.Name, True)(0).Nodes.Add(tmpTxt(j)).ForeColor = ColorTranslator.FromOle(&H80000002)
				Next 
			End If
		Next 
		
	End Sub
	
	''' <summary>
	''' Returns the text split into the lines a hidden text box displays at its current width: box 0
	''' for detail text, box 1 for tree entries.
	''' </summary>
	Public Function WordWrapMsg(ByRef Msg As String, ByRef TextBoxIndex As Short) As Object
		Dim tmpStr() As String
		
		Dim vPos As Integer
		Dim prevPos As Integer
		Dim linecount As Integer
		
		Dim txtWordWrap As System.Windows.Forms.TextBox
		vPos = 0
		prevPos = 0
		linecount = 0
		
		If TextBoxIndex = 0 Then
			txtWordWrap = _txtWordWrap_0
		Else
			txtWordWrap = _txtWordWrap_1
		End If
		
		txtWordWrap.Text = Msg
		
		On Error GoTo 0
		
		' Each line runs from its first character up to the first character of the next line;
		' GetFirstCharIndexFromLine returns -1 past the last line, and that ends both the loop and
		' the final substring.
		Do While prevPos > -1
			prevPos = txtWordWrap.GetFirstCharIndexFromLine(vPos)
			
			If prevPos > -1 Then
				linecount = txtWordWrap.GetFirstCharIndexFromLine(vPos + 1)
				
				ReDim Preserve tmpStr(vPos)
				
				If linecount > -1 Then
					tmpStr(vPos) = txtWordWrap.Text.Substring(prevPos, linecount - prevPos)
				Else
					tmpStr(vPos) = txtWordWrap.Text.Substring(prevPos)
				End If
				
				vPos = vPos + 1
			End If
		Loop 
		
		WordWrapMsg = tmpStr.clone
		
	End Function
	
	''' <summary>
	''' Re-wraps root entries after a width change by dropping the untagged leading line nodes and
	''' rebuilding them from each tagged node's text.
	''' </summary>
	Public Sub RecalcWordWrapping()
		Dim tn As System.Windows.Forms.TreeNode
		Dim rtn As System.Windows.Forms.TreeNode
		Dim tmpStr As Object
		Dim i As Short
		
		tn = tvwLog.Nodes.Item(0)
		
		If Not tn Is Nothing Then
			Do 
				If tn.Parent Is Nothing Then
					' The index is saved and the walk moves on before removal, because a removed
					' node no longer leads to its successor.
					If tn.Tag = vbNullString Then
						i = tn.Index
						tn = tn.NextNode
						tvwLog.Nodes.RemoveAt(i)
					Else
						tmpStr = WordWrapMsg(Mid(tn.Tag, 10), 1)
						
						' Each line but the last is inserted at tn's index, which pushes tn down,
						' so the lines stay in order. The For loop leaves i at UBound, so the last
						' line goes into tn itself; with a single line nothing is inserted and no
						' indent is added.
						For i = 0 To UBound(tmpStr) - 1
							If i > 0 Then tmpStr(i) = "   " & tmpStr(i)
							tvwLog.Nodes.Insert(tn.Index, tmpStr(i))
						Next 
						
						If i > 0 Then tmpStr(i) = "   " & tmpStr(i)
						tn.Text = tmpStr(i)
						
						If tn.GetNodeCount(False) > 0 Then
							rtn = tn.FirstNode
							
							' The first child (the "type number" header whose Tag holds the raw
							' detail) is kept, and every later child is removed and rebuilt at the
							' new width.
							Do While tn.GetNodeCount(False) > 1
								i = rtn.NextNode.Index
								tn.Nodes.RemoveAt(i)
							Loop 
							
							AddFormattedMessage(tn, rtn.Tag)
						End If
						
						tn = tn.NextNode
					End If
				Else
					tn = tn.NextNode
				End If
			Loop Until tn Is Nothing
		End If
	End Sub
	
	Private Sub PrintTreeView(ByRef obj As Object, ByVal tvw As System.Windows.Forms.TreeView)
		Dim n As System.Windows.Forms.TreeNode
		
		n = tvw.Nodes.Item(0)
		Do While Not n Is Nothing
			PrintTreeViewNode(obj, n)
			n = n.NextNode()
		Loop 
	End Sub
	
	''' <summary>
	''' Writes a root node and, only when it is expanded, its direct children; the text box gets
	''' tab-indented children, while any other object is driven late-bound through GetText/SetText.
	''' </summary>
	Private Sub PrintTreeViewNode(ByRef obj As Object, ByVal n As System.Windows.Forms.TreeNode)
		If obj Is txtDocument Then
			txtDocument.Text = txtDocument.Text & vbNewLine & n.Text.ToString
		Else
			obj.SetText(obj.GetText & vbNewLine & n.Text)
		End If
		If n.IsExpanded = True Then
			n = n.FirstNode
			Do While Not n Is Nothing
				If obj Is txtDocument Then
					txtDocument.Text = txtDocument.Text & vbNewLine & vbTab & n.Text
				Else
					obj.SetText(obj.GetText & vbNewLine & n.Text)
				End If
				n = n.NextNode
			Loop 
		End If
	End Sub
	
	''' <summary>
	''' txtDocument is cleared and refilled so that PrintPage paginates exactly what the tree shows.
	''' </summary>
	Private Sub PrintJobLog()
		PrintDialog1.Document = PrintDocument1
		If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			txtDocument.Text = ""
			PrintTreeView(txtDocument, tvwLog)
			PrintDocument1.Print()
		End If
	End Sub
	
	Public WriteOnly Property FormType() As modDesignCommon.Enum_LogType
		Set(ByVal Value As modDesignCommon.Enum_LogType)
			mvarFormType = Value
		End Set
	End Property
	''' <summary>
	''' The form's controls are configured for the chosen mode first, and the form is displayed only
	''' if it is not already visible, so calling this again on an open form just reloads it.
	''' </summary>
	Public Sub ShowJoblog(ByRef vLogSystem As String, ByRef vLogMrk As String, ByRef vLogType As modDesignCommon.Enum_LogType, Optional ByRef vLogOrderDescending As Boolean = False, Optional ByRef parentForm As System.Windows.Forms.Form = Nothing, Optional ByRef FirstLevelText As String = "", Optional ByRef CanIgnore As Boolean = False)
		Dim FirstLevelMsgHeight As Integer ' Variable to hold the height of a first level error message
		
		ShowingJobLog = True
		
		LogSystem = vLogSystem
		JobMrk = vLogMrk
		mvarFormType = vLogType
		SortOrder = vLogOrderDescending
		
		Select Case vLogType
			Case modDesignCommon.Enum_LogType.FullLog
				fraWarning.Visible = False
				tvwLog.Visible = True
                ''JOBLOG
                sqConnection = Nothing
                sqConnection = ActiveConnections.Add(LogSystem, "", "", "*SEQUEL")
				Me.Text = "Joblog - " & LogSystem
				If JobMrk = vbNullString Then Me.Text = Me.Text & " - Session Joblog"
				
				On Error Resume Next
				mnuEmail.Enabled = sqConnection.AllowEsend
				On Error GoTo 0
				
				MainMenu1.Visible = True
				tvwLog.Dock = System.Windows.Forms.DockStyle.Fill
				tvwLog.Visible = True
				
				fraWarning.Visible = False
				
				GetJobLog()
				
				If SortOrder = True Then
					mnuDescending.Checked = SortOrder
					mnuAscending.Checked = Not SortOrder
				End If
				Me.Height = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / 3)
				
				IgnoreJobLogMsg = False
				
			Case modDesignCommon.Enum_LogType.FirstLevel
				
				fraWarning.Visible = True
				tvwLog.Visible = False
				
				Me.Text = "ViewPoint - SEQUEL Error Message"
				
				lblJobLog.Text = FirstLevelText
				' The form grows by the difference between the measured text height (plus 4) and
				' the label's current height; this has to happen before the label is resized, or
				' the difference would be zero.
				FirstLevelMsgHeight = System.Windows.Forms.TextRenderer.MeasureText(FirstLevelText, lblJobLog.Font).Height + 4
				Me.Height = Me.Height + (FirstLevelMsgHeight - lblJobLog.Height)
				lblJobLog.Height = FirstLevelMsgHeight
				
				If vLogMrk = "000000000" Then
					cmd2ndLevel.Enabled = False
				End If
				_txtWordWrap_1.Text = FirstLevelText
				AcceptButton = cmdOK
				IgnoreJobLogMsg = False
				
			Case modDesignCommon.Enum_LogType.SecondLevel
				
		End Select
		
		If CanIgnore = True Then
			cmdIgnore.Visible = True
		End If
		
		If Not Me.Visible Then
			CursorReset(True)
			Cursor.Current = Cursors.Default
			
			' A non-zero handle makes the dialog modal over that native window, after a short
			' pause and a message pump.
			If ActiveConnections.COMFormHwnd <> 0 Then
                modCommon.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
				Me.ShowDialog(New WindowWrapper(New System.IntPtr(ActiveConnections.COMFormHwnd)))
			Else
				If IsNothing(parentForm) Then
                    Me.Show()
                Else
					' A hidden parent cannot own a modal dialog, so the form is shown modeless and
					' brought to the front instead.
					If parentForm.Visible Then
						Me.ShowDialog(parentForm)
					Else
                        Me.Show()
						Me.BringToFront()
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Reuses this form to show the whole session log, newest first.
	''' </summary>
	Private Sub cmdJoblog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoblog.Click
		ShowJoblog(LogSystem, "", modDesignCommon.Enum_LogType.FullLog, True)
	End Sub
	
	Private Sub mnuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmail.Click
		Dim frmASSend As New frmASSend
		frmASSend.formMode = frmASSend.emailModes.JobLog
		frmASSend.ActiveConnection = sqConnection
		frmASSend.ShowDialog(Me)
		frmASSend.Dispose()
	End Sub
	
	Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
		ClipBoardCopy()
	End Sub
	
	
	Private clipThread As Thread
	
	
	''' <summary>
	''' The clipboard requires a single-threaded apartment, so the copy runs on a new STA thread.
	''' </summary>
	Private Sub ClipBoardCopy()
		clipThread = New Thread(AddressOf ClipBoardCopy2)
		clipThread.SetApartmentState(ApartmentState.STA)
		clipThread.Start()
	End Sub
	
	Private Sub ClipBoardCopy2()
		'Here we do the actual ClipBoard Copying
		Try
			
			My.Computer.Clipboard.Clear()
			
			My.Computer.Clipboard.SetText(Me.Text)
			
			
			' The clipboard is first set to the form title, and then each tree line is appended to
			' it.
			PrintTreeView(My.Computer.Clipboard, tvwLog)

		Catch
			DebugPrint("frmJobLog_mnuCopy error: " & Err.Description)
		End Try
	End Sub
	
	Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
		
		PrintJobLog()
	End Sub
	
	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Reloads only when the order actually changes.
	''' </summary>
	Private Sub mnuAscending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAscending.Click
		If SortOrder Then
			SortOrder = False
			mnuAscending.Checked = True
			mnuDescending.Checked = False
			GetJobLog()
		End If
	End Sub
	
	Private Sub mnuDescending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDescending.Click
		If Not SortOrder Then
			SortOrder = True
			mnuAscending.Checked = False
			mnuDescending.Checked = True
			GetJobLog()
		End If
	End Sub
	
	Private Sub mnuExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExpand.Click
		Dim tn As System.Windows.Forms.TreeNode
		
		' Only collapsed nodes are passed on, because expandNode toggles and would otherwise
		' collapse open ones.
		For	Each tn In tvwLog.Nodes
			If Not tn.IsExpanded Then expandNode(tn)
		Next 
		
		tvwLog.Nodes.Item(0).EnsureVisible()
	End Sub
	
	Private Sub mnuCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollapse.Click
		Dim tn As System.Windows.Forms.TreeNode
		
		For	Each tn In tvwLog.Nodes
			tn.Collapse()
		Next 
		tvwLog.Nodes.Item(0).EnsureVisible()
	End Sub
	
	Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
		ShowHelp(HelpProvider1.GetHelpKeyword(Me))
	End Sub
	
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Toggles a root entry and, the first time it opens, loads its detail as children.
	''' </summary>
	Private Sub expandNode(ByVal node As System.Windows.Forms.TreeNode)
		Dim CompletionMsg As String
		Dim RptMsg As String
		Dim MsgNo As String
		Dim MsgType As String
		Dim tn As System.Windows.Forms.TreeNode
		
		If node.Parent Is Nothing Then
			' A click on a leading wrapped line is moved forward to the entry's tagged last line.
			Do While node.Tag = vbNullString
				node = node.NextNode
			Loop 
			
			If node.IsExpanded Then
				node.Collapse()
			Else
				node.Expand()
			End If
			
			' A node with no children has not loaded its detail yet; the key is the first 9
			' characters of the Tag, and the reply is parsed with the same fixed positions as the
			' second-level detail.
			If node.GetNodeCount(False) = 0 Then
				node.Expand()
				CompletionMsg = sqConnection.GetJobLogMsg(Microsoft.VisualBasic.Left(node.Tag, 9))
				MsgType = sqConnection.ConvertMsgType(Mid(CompletionMsg, 11, 2))
				MsgNo = Mid(CompletionMsg, 13, 7)
				RptMsg = Mid(CompletionMsg, 20 + Val(Microsoft.VisualBasic.Left(CompletionMsg, 5)))
				tn = tvwLog.Nodes.Find(node.Name, True)(0).Nodes.Add(MsgType & " " & MsgNo)
				' The header keeps the raw detail so RecalcWordWrapping can rebuild the formatted
				' lines later.
				tn.Tag = RptMsg
				tn.ForeColor = ColorTranslator.FromOle(&H80000002)
				AddFormattedMessage(node, RptMsg)
				node.Expand()
			End If
		End If
	End Sub
	
	Private Sub frmJobLog_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		ShowingJobLog = False
    End Sub
	
	''' <summary>
	''' Matches both wrap boxes to the tree width and re-wraps, only in FullLog mode and only when
	''' the form is visible and not minimized.
	''' </summary>
	Private Sub frmJobLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		If Not Me.Visible Then Exit Sub
		On Error Resume Next
		If mvarFormType <> modDesignCommon.Enum_LogType.FullLog Then
		Else
			If Not WindowState = System.Windows.Forms.FormWindowState.Minimized Then
				_txtWordWrap_0.Width = tvwLog.Width - _txtWordWrap_0.Left
				_txtWordWrap_1.Width = tvwLog.Width - _txtWordWrap_1.Left
				RecalcWordWrapping()
			End If
		End If
	End Sub

    ''' <summary>
    ''' Character offset into txtDocument where the next page starts; it persists across PrintPage
    ''' calls.
    ''' </summary>
    Dim bw As Integer
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printFont As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim Regfont As Font = New Font("Arial", 9)
        Dim smallfont As Font = New Font("Arial", 9)
        Dim topMargin As Integer
        Dim leftMargin As Integer
        Dim pagecnohei As Integer
        Dim marginBounds As RectangleF
        Dim aStringFormat As StringFormat
        Dim charsToPrint As Integer
        Dim pageWidth As Integer
        Dim pageHeight As Integer

        '' Collect information for page formatting.
        With PrintDocument1.DefaultPageSettings
            ' Printable area is the paper size minus the margins, with width and height swapped in
            ' landscape.
            pageHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            pageWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            leftMargin = .Margins.Left
            topMargin = .Margins.Top
        End With

        'Don't want to use landscape since it's a list report
        'May need to be changed if oddities occur
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim Temp As Integer
            Temp = pageHeight
            pageHeight = pageWidth
            pageWidth = Temp
        End If


        'Calculates The number of lines that can fit within the bounds
        Dim NoLin As Integer = pageHeight / Regfont.Height

        ''Define area for printing.
        marginBounds = New RectangleF(leftMargin, topMargin, _
                                      pageWidth, pageHeight)

        ''Set format options.
        aStringFormat = New StringFormat(StringFormatFlags.LineLimit)

        ''Measures Length of string to fit within the bounds
        e.Graphics.MeasureString(Mid(Me.txtDocument.Text, bw + 1), Regfont, _
            New SizeF(pageWidth, pageHeight), _
            aStringFormat, charsToPrint, pagecnohei)

        ''Draw text.
        e.Graphics.DrawString(Mid(Me.txtDocument.Text, bw + 1), Regfont, _
        Brushes.Black, marginBounds, aStringFormat)

        'Adjusts bw to the new start of the text that was not printed on currently printed page
        bw += charsToPrint

        ''If more lines exist, print another page.
        If bw < Me.txtDocument.Text.Length Then
            ' The offset advances by the characters that fit on the page. With 5000 characters and
            ' 3000 per page, the first page leaves bw at 3000 with more to print, and the second
            ' reaches 5000 and ends the job.
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Resetting the offset lets the next print job start from the beginning.
            bw = 0
        End If
        aStringFormat.Dispose()
        printFont.Dispose()
        Regfont.Dispose()
        smallfont.Dispose()
    End Sub

    ''' <summary>
    ''' F1 looks up the active control's help keyword, falls back to the form's own, and returns
    ''' True so the key is not processed further.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim helpId As String = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If helpId Is Nothing OrElse helpId.Trim.Length = 0 Then
                helpId = HelpProvider1.GetHelpKeyword(Me)
            End If
            ShowHelp(helpId)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
End Class
