' Event handlers for a dialog that lets the user browse the libraries and objects of a connected
' system and pick one. User actions such as choosing a system, an object-type option, Refresh, F5,
' OK or Up Level call LoadObjects or LoadLibraries. The connection then raises GotAS400object once
' per row, tagged with a target handle. Rows whose tag matches the current bogushandle are passed
' to the UI thread, buffered, and added to lvwSaveIn in batches; an empty object name ends the
' listing. Closing the form records whether an object was chosen, saves the form data, and
' detaches the connection's handlers.
Option Strict Off
Option Explicit On

Imports SEQUELParserInterop
Imports SEQUEL.Common.Utilities

Partial Friend Class frmDialog
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only acts when the user changed the combo, so that ActiveControl is cboSystem; text set from
    ''' code passes through. It then opens a connection for the typed system name and rebuilds the
    ''' dialog against it.
    ''' </summary>
    Private Sub cboSystem_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboSystem.SelectedIndexChanged
        Dim newConnection As SEQUELconnection
        ' Static flag that persists across calls and blocks re-entry while a connection is being
        ' opened and the dialog rebuilt.
        Static bq As Boolean

        ' The short sleep plus DoEvents lets pending window messages run, so that ActiveControl
        ' reflects focus after the change.
        modCommon.Sleep(1)
        System.Windows.Forms.Application.DoEvents()

        If Me.ActiveControl Is cboSystem Then

            'set in progress switch
            If bq Then
                Exit Sub
            End If
            bq = True
            newConnection = VPConnector.Connections.Add(cboSystem.Text, "", "", "*SEQUEL")
            ' On a failed connect the combo reverts to the system of the connection still in use,
            ' so the text and tmpConnection stay in agreement.
            If newConnection Is Nothing Then
                cboSystem.Text = tmpConnection.SystemName
            Else
                tmpConnection = newConnection
                ' When objLib does not pass isLibrary, the dialog falls back to the *USRLIBL
                ' listing.
                If Not isLibrary(objLib) Then
                    mvarDialog.objLibrary = "*USRLIBL"
                Else
                    mvarDialog.objLibrary = objLib
                End If
                setupDialog(True)
            End If
            'clear in progress switch
            bq = False
        End If
    End Sub


    Private Sub chkPhysical_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPhysical.CheckStateChanged
        ' Reloads only on a user toggle; InnerGotAS400object reads this box to hide LF and VIEW
        ' subtypes.
        If Me.ActiveControl Is chkPhysical Then
            LoadObjects(txtSaveIn.Text, "")
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Leave
        If Me.ActiveControl Is Nothing Then
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' With Option Strict Off this is a bitwise Or of InStr's position and the Boolean: for
        ' "AB*", 3 Or 0 = 3 is true; for "", 0 Or -1 is true; for "ABC", 0 Or 0 is false, so only
        ' a plain non-empty name reaches ObjectSelected. A wildcard or empty name instead
        ' navigates into the list or reloads the objects.
        If (InStr(txtFileName.Text, "*") Or Len(txtFileName.Text) = 0) Then
            Select Case objListType
                Case enum_listType.LibraryList
                    lvwSaveIn_DoubleClick(lvwSaveIn, Nothing)
                Case enum_listType.libList
                    lvwSaveIn_DoubleClick(lvwSaveIn, Nothing)
                Case enum_listType.libObjs
                    If cmdRefresh.Visible Then
                        LoadObjects(txtSaveIn.Text, "")
                    End If
            End Select
        Else
            ObjectSelected()
        End If

    End Sub

    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click

        ' Libraries are listed again unless the dialog is showing the objects of one library.
        If objListType <> enum_listType.libObjs Then
            LoadLibraries(txtSaveIn.Text)
        Else
            LoadObjects(txtSaveIn.Text, "")
        End If

    End Sub
    ''' <summary>
    ''' Replacing bogushandle with a new random value makes both GotAS400object handlers drop every
    ''' row still arriving for the old request, which abandons a listing that is in progress.
    ''' </summary>
    Private Sub CheckRunningProcesses()
        If loadingObjects Then
            Dim r As New Random
            bogushandle = r.Next(0, Integer.MaxValue)
            VPConnector.DebugPrint(String.Format("New Handle {0}", bogushandle), True)
            loadingObjects = False
        End If
    End Sub
    Private Sub cmdUpLevel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpLevel.Click
        Dim EXISTS As Boolean
        Dim Index As Short

        ' Errors are skipped from here on, for example reading Items.Item(0) from an empty combo.
        On Error Resume Next
        picFolder.Visible = False
        'New library to be selected
        preLib = OpenLibrary
        If Len(OpenLibl) > 0 Then
            'We are in *USRLIBL Display
            preList = ""
        End If

        If Len(preList) > 0 Then
            ' On a match, Exit For leaves Index on that item. Without a match Index ends at Count,
            ' but EXISTS stays False, so that value is never used.
            For Index = 0 To icboSaveIn.Items.Count - 1
                If StrComp(icboSaveIn.Items(Index).Text, preList, CompareMethod.Text) = 0 Then
                    EXISTS = True
                    Exit For
                End If
            Next Index
        Else
            icboSaveIn.SelectedItem = icboSaveIn.Items.Item(0)
            txtSaveIn.Text = icboSaveIn.Text
            picFolder.Visible = False
        End If

        If EXISTS Then icboSaveIn.SelectedIndex = Index
        Call UpdateSelectedItem()

    End Sub


    Private Sub frmDialog_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Static flag that limits the setup below to the first activation; later activations
        ' return at once, so the combo items are added only once.
        Static br As Boolean

        ' This shared setting turns off cross-thread checks for every control in the process, not
        ' only this form.
        Control.CheckForIllegalCrossThreadCalls = False

        If br Then
            Exit Sub
        End If

        br = True


        VPConnector.DebugPrint("frmDialog_Activated before setupDialog", True)
        setupDialog(False)
        VPConnector.DebugPrint("frmDialog_Activated after setupDialog", True)


        icboSaveIn.Enabled = txtSaveIn.Enabled

        'set up new member fields
        If objType = "*QRYDFN" Or objType = "*QMQRY" Or objType = "*QMFORM" Then
            cboMember.DropDownStyle = ComboBoxStyle.DropDownList
            cboMember.Items.Add("*SEQUEL")
            cboMember.Items.Add("*LOCALSYS")
            If objDatabase = "*SEQUEL" Then
                cboMember.SelectedIndex = 0
            Else
                cboMember.SelectedIndex = 1
            End If
            cboFormat.DropDownStyle = ComboBoxStyle.DropDownList
            cboFormat.Items.Add("*SEQUEL")
            cboFormat.Items.Add("*SERVER")
            If objSyntax = "*SEQUEL" Then
                cboFormat.SelectedIndex = 0
            Else
                cboFormat.SelectedIndex = 1
            End If
        End If
        Me.BringToFront()

        VPConnector.DebugPrint("frmDialog_Activated complete", True)
    End Sub

    Private Sub frmDialog_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        'Refresh listing if present
        If KeyCode = Keys.F5 Then
            ' Refresh runs only while the refresh button is shown, and it lists the location in
            ' icboSaveIn rather than txtSaveIn.
            If cmdRefresh.Visible Then
                LoadObjects(icboSaveIn.Text, "")
            End If
        End If
    End Sub

    Public Sub LoadForm()
        ' Without a dialog object there is nothing to load, so the form closes and the progress
        ' display is hidden.
        If (mvarDialog Is Nothing) Then
            Me.Close()
            VPConnector.Connections.Progress.Hide()
            Exit Sub
        End If

        tmpConnection = mvarDialog.dlgConnection
        cboPublicAut.Items.Clear()
        cboPublicAut.Items.Add("*LIBCRTAUT")
        cboPublicAut.Items.Add("*USE")
        cboPublicAut.Items.Add("*ALL")
        cboPublicAut.Items.Add("*EXCLUDE")
        cboPublicAut.Items.Add("*SAME")

        formLoaded = True

        'LOAD COMMON OBJECT DIALOG SETTINGS
        VPConnector.DebugPrint("frmDialog_LoadForm before LoadFormDisplaySettings", True)
        ' The display settings are loaded before sizeControls runs.
        LoadFormDisplaySettings()
        VPConnector.DebugPrint("frmDialog_LoadForm before sizeControls", True)
        sizeControls()
        VPConnector.DebugPrint("frmDialog_LoadForm after sizeControls", True)


    End Sub


    Private Sub frmDialog_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        formLoaded = False
        ' Cancelled is the inverse of selectedObject, so closing without picking an object reports
        ' a cancel.
        If selectedObject Then
            mvarDialog.Cancelled = False
        Else
            mvarDialog.Cancelled = True
        End If
        If saveData Then
            ' The True form of saveFormData is used only when a library is set, its objects are
            ' listed, and no filter is applied; every other case passes False.
            If Len(objLib) > 0 And objListType = enum_listType.libObjs And (Not dataFiltered) Then
                mvarDialog.saveFormData(True)
            Else
                mvarDialog.saveFormData(False)
            End If

        Else
            mvarDialog.saveFormData(False)
        End If
        SaveFormDisplaySettings()

        GettingFormatsFlag = False
        GettingMembersFlag = False
        ' Cancel is written back as it was read, so this handler never stops the close.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmDialog_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detaching all four connection events keeps rows that arrive after closing from reaching
        ' this form.
        RemoveHandler tmpConnection.GotLibrary, AddressOf tmpConnection_GotLibrary
        RemoveHandler tmpConnection.GotAS400object, AddressOf tmpConnection_GotAS400object
        RemoveHandler tmpConnection.GotFileFormat, AddressOf tmpConnection_GotFileFormat
        RemoveHandler tmpConnection.GotFileMember, AddressOf tmpConnection_GotFileMember
        Try
            If VPConnector.Connections.Progress IsNot Nothing Then VPConnector.Connections.Progress.Hide()
        Catch
        End Try
        SetCursorDefault(Me)
    End Sub

    Private Sub optOption_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOption.CheckedChanged
        ' CheckedChanged also fires for the button being unchecked, so only the newly checked one
        ' acts.
        If eventSender.Checked Then
            Dim index As Short = optOption.GetIndex(eventSender)
            loadingObjectType = UCase(optOption(index).Text)
            ' The caption, upper-cased, picks objType and an objSubtype pattern in which * is a
            ' wildcard; with includeScriptViews, VIEWS widens from SQLVIEW* to SQL*V*. FILES shows
            ' the member combo only when the object must exist. Unknown captions exit without
            ' reloading.
            Select Case loadingObjectType
                Case "VIEWS AND TABLES"
                    objType = "*USRSPC"
                    objSubtype = "SQL*V*"
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "VIEWS"
                    objType = "*USRSPC"
                    If includeScriptViews Then
                        objSubtype = "SQL*V*"
                    Else
                        objSubtype = "SQLVIEW*"
                    End If
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "HOST TABLES"
                    objType = "*USRSPC"
                    objSubtype = "SQLTBLV"
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "TABLES"
                    objType = "*USRSPC"
                    objSubtype = "SQLTBL*"
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "REPORTS"
                    objType = "*USRSPC"
                    objSubtype = "SQLRPT*"
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "APPLICATIONS"
                    objType = "*USRSPC"
                    objSubtype = "SQLAPP*"
                    cboMember.Visible = False
                    lblMember.Visible = False
                Case "SCRIPTS"
                    objType = "*USRSPC"
                    objSubtype = "SQLSCRIPT*"
                    cboMember.Visible = False
                    lblMember.Visible = False

                Case "FILES"
                    objType = "*DBF"
                    objSubtype = "*"
                    If mvarDialog.objectMustExist Then
                        cboMember.Visible = True
                        cboMember.Enabled = True
                        lblMember.Visible = True
                        sizeControls()
                    End If

                Case Else
                    Exit Sub
            End Select
            LoadObjects(txtSaveIn.Text, "")
        End If
    End Sub


    Private Sub tmpConnection_GotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer) Handles tmpConnection.GotAS400object

        ' Rows tagged for an earlier request are dropped before any thread switch.
        If EventTarget <> bogushandle Then Exit Sub
        If Me.InvokeRequired Then
            ' Invoke runs the inner handler on the UI thread and waits for it, because the event
            ' may be raised on another thread.
            Me.Invoke(New GotAS400objectDelegate(AddressOf InnerGotAS400object), library, ObjectName, ObjectType, ObjectSubtype, ObjectText, EventTarget)
        Else
            Me.InnerGotAS400object(library, ObjectName, ObjectType, ObjectSubtype, ObjectText, EventTarget)
        End If

    End Sub

    Private Sub InnerGotAS400object(ByRef library As String, ByRef ObjectName As String, ByRef ObjectType As String, ByRef ObjectSubtype As String, ByRef ObjectText As String, ByRef EventTarget As Integer)

        ' Static buffers keep up to 100 rows between calls. Slot 0 is never used because ln is
        ' incremented before each store.
        Static lv(100) As Short
        Static dText(128) As String
        Static dSubtype(100) As String
        Static dName(100) As String
        Static ln As Short
        Static lnTarget As Integer
        Dim tItem As System.Windows.Forms.ListViewItem
        Dim FilterFlag As Boolean
        Dim index As Short
        Dim filterIndex As Integer

        Try
            If EventTarget <> bogushandle Then Exit Sub
            ' Rows still buffered from an abandoned listing are discarded.
            If lnTarget <> EventTarget Then
                ln = 0
                lnTarget = EventTarget
            End If
            SetLoadingObjects()

            If ObjectName <> "" Then
                If showSourceFilesOnly Or showDataFilesOnly Or showOptionFilesOnly Then
                    ' With any of the only-flags set, a row is kept only if its name matches an
                    ' entry of filterArray from index 1 up to safeUbound minus 1, compared without
                    ' regard to case.
                    For filterIndex = 1 To safeUbound(filterArray) - 1
                        If StrComp(filterArray(filterIndex), ObjectName, CompareMethod.Text) = 0 Then
                            FilterFlag = True
                            Exit For
                        End If
                    Next filterIndex
                    If Not FilterFlag Then Exit Sub
                End If

                If chkPhysical.Visible Then
                    If chkPhysical.CheckState = CheckState.Unchecked Then
                        ' With the box unchecked, subtypes beginning with LF or VIEW are hidden.
                        If StrComp(Microsoft.VisualBasic.Left(ObjectSubtype, 2), "LF", CompareMethod.Text) = 0 Or StrComp(Microsoft.VisualBasic.Left(ObjectSubtype, 4), "VIEW", CompareMethod.Text) = 0 Then Exit Sub
                    End If
                End If


                ' Most cases here keep the row. SQLTBLV and SQLTBLVP are dropped from a VIEWS
                ' listing, and script views are dropped from it unless includeScriptViews is set.
                Select Case ObjectType
                    Case "*USRSPC"
                        Select Case ObjectSubtype
                            Case "SQLVIEW", "SQLVIEWP"
                            Case "SQLTBLV", "SQLTBLVP"
                                If loadingObjectType = "VIEWS" Then
                                    Exit Sub
                                End If
                            Case "SQLRPT", "SQLRPTC"
                            Case "SQLSCRIPT", "SQLSCRIPTP"
                            Case "SQLSCRV", "SQLSCRVP"
                                If loadingObjectType = "VIEWS" And Not includeScriptViews Then
                                    Exit Sub
                                End If
                            Case "SQLAPP"
                            Case Else
                        End Select
                    Case "*FILE"
                    Case "*QRYDFN", "*QMFORM"
                    Case "*QMQRY"
                    Case "*JOBD"
                    Case Else
                End Select
                ln = ln + 1
                dName(ln) = ObjectName
                ' Chooses the list view image index for the row; for example SQLRPTC gives 8 and
                ' *FILE gives 9, while types not listed get -1.
                Select Case ObjectType
                    Case "*USRSPC"
                        Select Case ObjectSubtype
                            Case "SQLVIEW", "SQLVIEWP"
                                lv(ln) = 4
                            Case "SQLTBLV", "SQLTBLVP"
                                lv(ln) = 5
                            Case "SQLRPT"
                                lv(ln) = 6
                            Case "SQLRPTC"
                                lv(ln) = 8
                            Case "SQLSCRIPT", "SQLSCRIPTP"
                                lv(ln) = 7
                            Case "SQLSCRV", "SQLSCRVP"
                                lv(ln) = 13
                            Case "SQLAPP"
                                lv(ln) = 10
                            Case Else
                                lv(ln) = 4
                        End Select
                    Case "*FILE"
                        lv(ln) = 9
                    Case "*QRYDFN", "*QMFORM"
                        lv(ln) = 6
                    Case "*QMQRY"
                        lv(ln) = 4
                    Case "*JOBD"
                        lv(ln) = 2
                    Case Else
                        '"*DBF", "*TABLE", "OTHER"
                        lv(ln) = -1
                End Select

                dSubtype(ln) = ObjectSubtype
                dText(ln) = ObjectText
                ' When no library is open and the row names none, the location controls and the Up
                ' Level button are disabled.
                If Len(OpenLibrary) = 0 And library = "" Then
                    OpenLibrary = library
                    txtSaveIn.Text = library
                    txtSaveIn.Enabled = False
                    icboSaveIn.Enabled = False
                    icboSaveIn.Text = ""
                    cmdUpLevel.Enabled = False
                End If
            End If
            ' Rows reach the list view in batches. A listing of 250 rows is added at 100 and 200,
            ' and the last 50 are added when the empty end marker arrives.
            If ln = 100 Or ObjectName = "" Then
                For index = 1 To ln
                    tItem = Me.lvwSaveIn.Items.Add(dName(index) & "      ", lv(index))
                    tItem.SubItems.Add(dSubtype(index))
                    tItem.SubItems.Add(dText(index))
                    tItem.Selected = False
                    Call modCommon.StretchLastListViewColumn(lvwSaveIn, 2)
                Next index
                lvwSaveIn.SelectedItems.Clear()
                ln = 0
            End If

            ' An empty name marks the end of the listing, so the cursor and loading flags are
            ' reset.
            If ObjectName = "" Then
                SetCursorDefault(Me)
                gettingSubtypesFlag = False
                ResetLoadingObjects()
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed so that a bad row does not end the event chain.
            VPConnector.DebugPrint(String.Format("frmDialog_InnerGotAS400object error: {0}", ex.Message), True)
        End Try
    End Sub


End Class
