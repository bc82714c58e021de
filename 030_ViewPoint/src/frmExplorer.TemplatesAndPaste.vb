Imports SEQUEL.Data
Imports System.IO
Imports SEQUEL.ShowCase
Imports System.ComponentModel
Imports SEQUEL.Data.SEQUELobjects
Imports SEQUEL.Data.SEQUELconnections
Imports SEQUEL.Data.SEQUELconnection
Imports SEQUEL.Data.SEQUELobject
Imports SEQUEL.Data.sequelTables
Imports SEQUEL.Data.SEQUELcolumns
Imports SEQUEL.TemplateWizard
Imports Microsoft.Win32
Imports OBTARIX.SEQUEL.DataQCom
Imports SEQUEL.Data.SEQUELNs
Imports SEQUEL.Data.NodeSelectionEvents
Imports SEQUEL.Data.SEQUELdialogIFS
Imports SEQUEL.Data.SEQUELdialogIFSn

Partial Friend Class frmExplorer
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region

    Public Sub newViewFromTemplate(Optional ByVal newSequelObject As SEQUELobject = Nothing, Optional ByVal mapTemplate As Boolean = False)

        ' A passed-in object skips the selection, designer, connection and authority checks below.
        ' mapTemplate starts 025's map wizard on the view instead of the template paths.
        If newSequelObject Is Nothing Then
            If Not ValidateObjectSelection() Then
                Exit Sub
            End If

            If Not objDesigner Is Nothing Then
                If Not objDesigner.checkCurrentDesignObject Then
                    Exit Sub
                End If
            End If
            CursorWait()
            CheckActiveConnection()
            If ActiveConnection Is Nothing Then
                CursorReset(True)
                Exit Sub
            End If

            'Verify that the user has the startup SEQUEL authority
            '   must do this after creating database object because repository call uses
            '   the driver that is created in database object.
            If (Not fbDesignAllowed) Then
                CursorReset(True)
                safeMsgBox(String.Format("You are not authorized to design SEQUEL views on {0}!", ActiveConnection.SystemName), MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                Exit Sub
            End If

            ' selExistingSystem must be a valid index into existingSystems.
            newSequelObject = CreateSEQUELobject(existingSystems.Item(selExistingSystem), Me.cboLibrary.Text, _SelObjName, Nothing, _SelObjRepoName, _SelObjRepoFilePath, _SelObjRepoFileName)
        End If

        'Pass the recently opened object to the template wizard
        If Not newSequelObject Is Nothing Then
            ' Objects that are not views fall through with no message.
            If newSequelObject.ObjectType = SEQUELobject.ObjectTypeEnum.View Then
                If mapTemplate Then
                    Dim mapWizard As New SEQUEL.Design.Map.Wizard.WizardViewController
                    mapWizard.StartWizard(ActiveConnections, newSequelObject)
                    Exit Sub
                End If

                ' Checks run in this order and only the first failure is reported.
                If newSequelObject.Syntax = "*SEQUEL" Then
                    If newSequelObject.isSQLfullyParsable = False Then
                        MessageBox.Show("The Wizard is unable to use this View as a template. Unable to parse the SQL.")
                        Exit Sub
                    End If

                    If newSequelObject.SEQUELcolumns.count = 0 Then
                        MessageBox.Show("The Wizard is unable to use this View as a template. Unable to parse the column list.")
                        Exit Sub
                    End If

                    If newSequelObject.SQLclause(SQLClauseType.clgroup).Length > 0 Then
                        MessageBox.Show("The Wizard is unable to use this View as a template. Grouping Views are not supported.")
                        Exit Sub
                    End If

                    If newSequelObject.SQLclause(SQLClauseType.clunion).Length > 0 Then
                        MessageBox.Show("The Wizard is unable to use this View as a template. Union Views are not supported.")
                        Exit Sub
                    End If

                    If objDesigner Is Nothing Then objDesigner = New cDesigner()

                    ' showingWizard is True only while the designer call runs.
                    showingWizard = True

                    'Not a Template
                    objDesigner.newSEQUELview(ActiveConnection, newSequelObject, SEQUELobject.ObjectTypeEnum.View, True, False)
                    showingWizard = False
                Else
                    MyTemplateWizard = New clsTemplateWizard
                    MyTemplateWizard.SequelConnection = ActiveConnection
                    MyTemplateWizard.BaseSequelObject = newSequelObject
                    If MyTemplateWizard.validateSelectedTemplate(newSequelObject) Then
                        MyTemplateWizard.Font = Me.Font
                        MyTemplateWizard.Show()
                        MyTemplateWizard.WizardFormRef.Owner = Me
                    End If
                End If
            End If
        End If
    End Sub

#Region "template wizard events"

    Private Sub MyTemplateWizard_ShowHelp(HelpContextId As Integer) Handles MyTemplateWizard.ShowHelp
        ShowHelp(HelpContextId)
    End Sub

    Private Sub MyTemplateWizard_ViewPointRequest(ByRef func As String) Handles MyTemplateWizard.ViewPointRequest

        Select Case func
            Case "BlankView"
                Call newSEQUELview(True)
            Case "OldTemplateWizard"
                Dim oldBaseObj As SEQUELobject = MyTemplateWizard.BaseSequelObject
                ' BaseSequelObject is read before the field is cleared. Setting a WithEvents field
                ' to Nothing also stops this form handling that wizard's events.
                MyTemplateWizard = Nothing
                newViewFromTemplate(oldBaseObj)
            Case Else
                ' Display, Excel and Email work on a copy of the wizard's object added to the
                ' connection. Save and SaveBaseViewToRecent use the wizard's own objects. An
                ' unlisted request still creates the copy and sets the busy cursor, then does
                ' nothing.
                Dim TmpSEQUELobj As SEQUELobject = MyTemplateWizard.SequelConnection.SEQUELobjects.Add(Nothing, Nothing, SEQUELobject.ObjectTypeEnum.View)
                CopyFacade.CopySEQUELObject(TmpSEQUELobj, MyTemplateWizard.NewSequelObject)
                CursorBusy()
                Select Case func
                    Case "Display"
                        ' Only Display checks run-time variables first. Excel differs from Display
                        ' in the thirteenth argument.
                        If CheckRunTimeVariables(TmpSEQUELobj, "DisplaySEQUELobject", False, Nothing, 0, False) Then
                            DisplaySEQUELobject(TmpSEQUELobj, False, False, False, True, False, False, 0, 0, False, False, Nothing, False, Nothing, Nothing)
                        End If
                    Case "Excel"
                        DisplaySEQUELobject(TmpSEQUELobj, False, False, False, True, False, False, 0, 0, False, False, Nothing, True, Nothing, Nothing)
                    Case "Save"
                        SaveTemplate(MyTemplateWizard.NewSequelObject, MyTemplateWizard.WizardFormRef.Handle)
                    Case "Email"
                        ASemailSEQUELobject(TmpSEQUELobj, False, MyTemplateWizard.WizardFormRef)
                    Case "SaveBaseViewToRecent"
                        SaveRecent(MyTemplateWizard.BaseSequelObject, 4, True)
                        RefreshList(MyTemplateWizard.BaseSequelObject.ViewLibrary)
                End Select
        End Select

    End Sub

    Private Sub SaveTemplate(ByRef tmpobj As SEQUELobject, hwnd As Integer)
        ' Only host mode saves to a host library. Every other mode saves to the repository.
        If tmpobj.SEQUELconnection.SEQUELconnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.host Then
            SaveTemplateToHost(tmpobj, hwnd)
        Else
            SaveTemplateToRepository(tmpobj, hwnd)
        End If
    End Sub

    Private Sub SaveTemplateToHost(ByRef tmpobj As SEQUELobject, hwnd As Integer)

        Dim omsgdialog As SEQUELdialog = tmpobj.SEQUELconnection.SEQUELdialog

        omsgdialog.HelpContextID = CType(HelpProvider1.GetHelpKeyword(Me), Integer)
        omsgdialog.flags = SEQUEL.Data.SEQUELdialog.dlgFlags.dlgCenterDialog Or _
                           SEQUEL.Data.SEQUELdialog.dlgFlags.dlgShowDescription Or _
                           SEQUEL.Data.SEQUELdialog.dlgFlags.dlgWarnIfExists
        omsgdialog.objType = "*USRSPC"
        omsgdialog.objSubtype = "*"
        omsgdialog.objDatabase = "*SEQUEL"
        omsgdialog.CallingFormHwnd = hwnd
        ' Any exception from the dialog or the save is caught below, and the method returns
        ' without a message.
        omsgdialog.CancelError = True
        omsgdialog.DialogTitle = "Save Template View as"
        If tmpobj.ViewLibrary Is Nothing Then
            omsgdialog.objLibrary = tmpobj.SEQUELconnection.DftViewCrtLib
            omsgdialog.objName = ""
        Else
            omsgdialog.objLibrary = tmpobj.ViewLibrary
            omsgdialog.objName = tmpobj.viewName
        End If

        omsgdialog.NameLabel = "View name:"

        Try
            omsgdialog.ShowSave(0)

            'make sure a file is selected
            If omsgdialog.objName.Length = 0 Then
                Exit Sub
            End If


            Dim viewlib As String = omsgdialog.objLibrary
            Dim viewname As String = omsgdialog.objName

            tmpobj.PublicAuthority = omsgdialog.objPublicAuthority
            tmpobj.ViewText = omsgdialog.objDescription

            ' viewName and ViewLibrary are changed only after CreateView succeeds, so a failed
            ' save leaves the object's location as it was.
            If tmpobj.CreateView(viewlib, viewname) Then
                tmpobj.RunUsingSQL = False
                safeMsgBox("View " & viewname & " saved in library " & viewlib, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
                tmpobj.viewName = viewname
                tmpobj.ViewLibrary = viewlib
                SaveRecent(tmpobj, 4, True)
                RefreshList(viewlib)
            Else
                ShowJobLogMessage("There was a problem and the view was not saved.", tmpobj.SEQUELconnection.SystemName, Nothing, Me)
            End If

        Catch ex As Exception
        End Try

        'dispose of the object
        omsgdialog = Nothing

    End Sub

    Private Function SaveTemplateToRepository(ByRef tmpobj As SEQUELobject, hwnd As Integer) As Boolean
        'Allow the user to save the SEQUELobjects to the Repository
        Dim viewname As String

        With tmpobj.SEQUELconnection.SEQUELdialogIFS

            .CancelError = True
            .flags = SEQUEL.Data.SEQUELdialogIFS.IFSdlgFlags.IFSdlgCenterDialog Or SEQUEL.Data.SEQUELdialogIFS.IFSdlgFlags.IFSdlgWarnIfExists

            .CallingFormHwnd = hwnd

            ' Comparing a String to Nothing with = in VB is also true for "", so a null or empty
            ' ViewLibrary both take the default repository path. The host save's Is Nothing test
            ' matches only null.
            If tmpobj.ViewLibrary = Nothing Then
                .FileName = ""
                If Not (tmpobj.SEQUELconnection.SwsRepository Is Nothing) Then
                    .FilePath = tmpobj.SEQUELconnection.SwsRepository.path
                Else
                    .FilePath = "/" & tmpobj.SEQUELconnection.SEQUELproductLibrary & "/swi/repository"
                End If
            Else
                .FilePath = tmpobj.RepositoryFilePath
                .FileName = tmpobj.RepositoryFileName
            End If

            .DialogTitle = "Save Template View as"

            'Default button should be Save because it will work better for both Design View and Template Wizard
            .OKbuttonText = "Save"

            'Only show ViewPoint view files
            .filter = "ViewPoint files (*.vptview)|*.vptview"

            'Only save to the Repository for this dialog
            .RepositoryOnly = True
            .RepositoryLibrary = tmpobj.ViewLibrary
            .FileDescription = tmpobj.ViewText
            viewname = tmpobj.viewName

            'It is possible that the Repository Library has not yet been defined so it is blank.
            If .RepositoryLibrary = "" Then
                .RepositoryLibrary = tmpobj.SEQUELconnection.DftRepositoryLib
            End If

            .FileDescription = tmpobj.ObjectText

        End With

        Dim newlib As String
        ' These snapshot the dialog values before ShowSave, so the test after the dialog can tell
        ' whether the user changed library, name or folder.
        Dim newnam As String = tmpobj.SEQUELconnection.SEQUELdialogIFS.FileName
        Dim newfil As String = tmpobj.SEQUELconnection.SEQUELdialogIFS.FilePath
        Dim filedesc As String
        Dim curlib As String = tmpobj.SEQUELconnection.SEQUELdialogIFS.RepositoryLibrary
        Dim VPTfile As String

        Try
            tmpobj.SEQUELconnection.SEQUELdialogIFS.ShowSave(hwnd, True)
            'user canceled

            With tmpobj.SEQUELconnection.SEQUELdialogIFS
                ' An empty FileName after the dialog is treated as a cancel.
                If .FileName = "" Then
                    Exit Function
                End If

                'if the filename changed or the library changed
                'then check to see if this name already exists
                VPTfile = .FileName
                ' newlib is the folder chosen in the dialog and is the copy destination below.
                newlib = .FilePath
                ' RepositoryOnly is reset once the dialog has closed.
                .RepositoryOnly = False
                ' A unique view name is generated only when library, file name or folder changed.
                ' Otherwise the object keeps its current viewName.
                If curlib <> .RepositoryLibrary Or newnam <> .FileName Or newfil <> .FilePath Then
                    curlib = .RepositoryLibrary
                    newnam = .FileName
                    newfil = .FilePath

                    'Get a Unique Name for this object using the new library, name, and object type
                    'It is possible that this name is different from the name selected for the Repository
                    viewname = tmpobj.SEQUELconnection.CreateUniqueName(newnam, curlib, 1)
                End If
                filedesc = .FileDescription
                tmpobj.RunUsingSQL = False

                tmpobj.PublicAuthority = .objPublicAuthority
                tmpobj.viewName = viewname
                tmpobj.ViewLibrary = .RepositoryLibrary
                tmpobj.ViewText = filedesc

            End With

        Catch ex As Exception
            Exit Function
        End Try

        ' newnam and newfil hold the dialog values whether or not they changed, since the test
        ' above only reassigns them when they differ.
        tmpobj.RepositoryFileName = newnam
        tmpobj.RepositoryFilePath = newfil
        tmpobj.ObjectText = filedesc

        'Save the SEQUEL object to a VPTview file
        If tmpobj.CreateView(tmpobj.ViewLibrary, tmpobj.viewName) Then
            Dim temp As String = System.IO.Path.GetTempPath()
            Dim ActiveConnections As SEQUELconnections = modDesignCommon.ActiveConnections

            'Don't let the create Save change the ViewLibrary or the viewname
            'The user might continue making changes to the current view object
            'and if we change the ViewLibrary or viewname then it impacts this current object.
            ActiveConnections.CreateGALRINOR(temp, _
                                        tmpobj.SEQUELconnection.SystemName, _
                                        tmpobj.ViewLibrary, _
                                        tmpobj.viewName, _
                                        tmpobj.ObjectTypeA(), _
                                        "", VPTfile)
            ' GetTempPath ends with a backslash, so the PC path is temp & VPTfile. The IFS target
            ' joins with "/", e.g. "/PRODLIB/swi/repository" & "/" & "Sales.vptview".
            tmpobj.SEQUELconnection.CopyPCfileToIFS(temp & VPTfile, newlib & "/" & VPTfile)
            DeleteFile(temp & VPTfile)
            safeMsgBox(VPTfile & " saved in repository folder " & newlib, MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
            SaveRecent(tmpobj, 4, True)
            RefreshList(newfil)
        Else
            safeMsgBox("ViewPoint was unable to create the View.", MsgBoxStyle.Information, "", Nothing, Nothing, Enum_msgType.StatusMsg)
        End If

    End Function

#End Region

    Public Sub PasteSelectedObjects(Optional ByRef toLib As String = "")
        'call cut/copy/paste window that allows
        'the user to see a list box of SEQUEL objects, cut/copy/paste buttons and
        'a to be determined target library box.

        On Error GoTo err_PasteSelectedObjects

        ' The list must have an upper bound of at least 1. An empty array returns -1 and exits
        ' here.
        If UBound(CutCopyFromList) < 1 Then
            Exit Sub
        End If

        'a library or root UDFS folder must be selected
        If Len(CutCopyFromList(0).objLib) <= 0 Then
            Exit Sub
        End If

        'paste to root?
        If Len(toLib) = 0 Then
            ' toLib is ByRef, so the caller's variable receives the resolved library. The selected
            ' node's parent must be the system node the objects were cut or copied from.
            toLib = Me.tvwAS400.SelectedNode.Text
            If Me.tvwAS400.SelectedNode.Parent.Text <> CutCopySystem Then
                safeMsgBox("You cannot copy SEQUEL objects to a different system.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                Exit Sub
            End If
        Else
            ' An explicit toLib is checked against the system only when it matches the selected
            ' node.
            If toLib = Me.tvwAS400.SelectedNode.Text Then
                If Me.tvwAS400.SelectedNode.Parent.Text <> CutCopySystem Then
                    safeMsgBox("You cannot copy SEQUEL objects to a different system.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
                    Exit Sub
                End If
            End If
        End If

        ' Without DftChgDft, pasting is limited to the default view creation library. This runs
        ' after an empty toLib is resolved from the tree, so the resolved library is compared.
        If ActiveConnection.DftChgDft = False And toLib <> ActiveConnection.DftViewCrtLib Then
            safeMsgBox("You do not have authority to copy SEQUEL objects to this library.", MsgBoxStyle.Exclamation, "", Nothing, Nothing, Enum_msgType.ErrorMsg)
            Exit Sub
        End If

        'Cut Copy Paste and save an existing SEQUELobject
        CutCopyToLibrary = toLib

        'this object has object variables that should be properly cleaned up when unused.
        frmExplorerCutCopyPaste.PasteConnection = ActiveConnection

        frmExplorerCutCopyPaste.ShowDialog(ActiveConnections.COMFormWindow)
        ' The message is sent only when a COM host window handle exists.
        If ActiveConnections.COMFormHwnd <> 0 Then
            SendMessage(ActiveConnections.COMFormHwnd, WM_NCACTIVATE, -1, 0)
        End If

        'set the treeview to the destination back.
        Me.tvwAS400.SelectedNode = Me.LibraryNode

        'this looks like a hack because Paste has already refreshed the
        'library when it pastes something into it.
        If Me.LibraryNode.Text = toLib And Me.cboLibrary.Text <> toLib Then
            Me.cboLibrary.Text = toLib
        End If
        ' This exit keeps normal completion from falling into the error handler.
        Exit Sub

err_PasteSelectedObjects:
        DebugPrint(String.Format("frmExplorer_PasteSelectedObjects error: {0} {1}", Err.Number, Err.Description))
    End Sub

    Public Sub ProcessExplorerObject(ByRef strAction As String, Optional ByRef inBatch As Boolean = False, Optional ByRef skipBatchDialog As Boolean = False, Optional ByVal displayInAlt As Boolean = False)
        DebugPrint(String.Format("frmExplorer_ProcessExplorerObject: {0}", strAction))
        ' SetSelectedObject fills _SelObjName. When it is empty, no action runs.
        SetSelectedObject()
        If _SelObjName.Length > 0 Then
            ProcessExplorerObjectItem(strAction, inBatch, skipBatchDialog, displayInAlt)
        End If
    End Sub
End Class
