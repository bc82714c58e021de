' Lets the user pick a view template from a repository folder tree and checks it before the wizard
' advances. LoadUI fills tvwTemplates with an optional "Blank View" entry and the repository's
' current folder, taking its children from SwsRepository.CurrentFolderContents. Each folder node
' gets a "loading..." placeholder, which AfterExpand replaces by loading that folder on demand.
' Selecting a view node enables Next and raises ButtonsEnabledChange, and a double-click steps the
' wizard forward. OkToMoveNext either hands a blank view to FinishBlankView or fetches the
' template's info, validates it and loads the base fields, returning True only when both succeed.
Imports SEQUEL.Data
Imports SEQUEL.WizardFramework

Namespace SEQUEL.TemplateWizard
Public Class ctl03_SelectTemplateRepo
    Implements WizardFramework.IWizardPage


#Region "Properties"
    Public Event ButtonsEnabledChange() Implements WizardFramework.IWizardPage.ButtonsEnabledChange
    Public Property NextButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.NextButtonEnabled
    Public Property BackButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.BackButtonEnabled
    Public Property FinishButtonEnabled() As Boolean Implements WizardFramework.IWizardPage.FinishButtonEnabled
    Public Property FinishButtonText() As String Implements WizardFramework.IWizardPage.FinishButtonText

    ''' <summary>
    ''' Unlike the initialize page, this only hides the control, so the same instance and its tree
    ''' survive removal.
    ''' </summary>
    Public Function Remove() As Boolean Implements WizardFramework.IWizardPage.Remove
        Me.Visible = False
        Return True
    End Function

    ''' <summary>
    ''' Folders use image index 0, while views and Blank View use 2, so an index above 1 marks a
    ''' selectable view; no selection counts as none.
    ''' </summary>
    Private Function ViewSelected() As Boolean
        If tvwTemplates.SelectedNode Is Nothing Then
            Return False
        ElseIf tvwTemplates.SelectedNode.ImageIndex > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ReadOnly Property OkToMoveNext() As Boolean Implements WizardFramework.IWizardPage.OkToMoveNext
        Get

            If Not ViewSelected() Then Return False

            ' The blank choice goes to wizCls.FinishBlankView, and False stops the normal forward
            ' step from this page.
            If tvwTemplates.SelectedNode.Name = "Blank View" Then
                wizCls.FinishBlankView()
                Return False
            End If

            ' Every failure path below resets the cursor, while on success it stays as the wait
            ' cursor.
            Cursor.Current = Cursors.WaitCursor

            Dim galrinor As GalrinorFileStruct = wizCls.SequelConnection.SwsRepository.GetGalrinorInfo(tvwTemplates.SelectedNode.Name)
            ' A Nothing lib in the returned info is treated as failure before any validation runs.
            If galrinor.lib Is Nothing Then
                Cursor.Current = Cursors.Default
                Return False
            End If

            If validateSelectedTemplate(galrinor.lib, galrinor.obj, galrinor.RepositoryFilePath, galrinor.RepositoryFileName) Then
                'Need to load the Table data
                If loadBaseFields() Then
                    Return True
                Else
                    Cursor.Current = Cursors.Default
                    Return False
                End If
            Else
                Cursor.Current = Cursors.Default
                Return False
            End If

        End Get
    End Property

    ReadOnly Property OkToMovePrevious() As Boolean Implements WizardFramework.IWizardPage.OkToMovePrevious
        Get
            Return False
        End Get
    End Property

    ReadOnly Property OkToFinish() As Boolean Implements WizardFramework.IWizardPage.OkToFinish
        Get
            Return False
        End Get
    End Property

    ReadOnly Property OkToCancel() As String Implements WizardFramework.IWizardPage.OkToCancel
        Get
            Return ""
        End Get
    End Property

#End Region

#Region "Form"
    Public Sub New()

        InitializeComponent()
        LoadUI()

    End Sub
#End Region

#Region "Methods"
    Private Sub LoadUI()
        Me.Dock = DockStyle.Fill
        Me.NextButtonEnabled = False
        Me.BackButtonEnabled = False
        Me.FinishButtonEnabled = False
        Me.FinishButtonText = "Finish"

        ClearUI()
        ' add blank view option
        If wizCls.SequelConnection.AssistanceLevel <> enum_AssistanceLevel.Level9_NoWizard Then
            Dim ndxNode As TreeNode = tvwTemplates.Nodes.Add("Blank View", "Blank View (Don't use wizard)", 2)
            ndxNode.SelectedImageIndex = ndxNode.ImageIndex
        End If

        'Add current location
        Dim s As String
        Dim newNode As TreeNode
        s = wizCls.SequelConnection.SwsRepository.CurrentFolder
        ' InStrRev gives the 1-based position of the last "/", which as a 0-based Substring start
        ' keeps only the text after it. For "/a/b", InStrRev returns 3 and Substring(3) gives "b";
        ' with no slash it returns 0 and keeps the whole string.
        s = s.Substring(InStrRev(s, "/"))
        newNode = tvwTemplates.Nodes.Add(wizCls.SequelConnection.SwsRepository.CurrentFolder, s, 0)
        LoadCurrentFolderContentsIntoUI(newNode)


    End Sub

    Private Sub ClearUI()
        tvwTemplates.Nodes.Clear()
    End Sub

    Private Sub LoadCurrentFolderContents(ByRef curnode As TreeNode)

        ' LoadChildren must run first because the UI loader reads CurrentFolderContents; clearing
        ' removes the placeholder before the real children are added.
        wizCls.SequelConnection.SwsRepository.LoadChildren(curnode.Name, "vptview")
        curnode.Nodes.Clear()
        LoadCurrentFolderContentsIntoUI(curnode)
    End Sub

    Private Sub LoadCurrentFolderContentsIntoUI(ByRef curNode As TreeNode)

        ' Builds nodes from whatever CurrentFolderContents holds at call time, so the repository
        ' must already hold this folder's contents.
        curNode.Expand()
        For Each content As SEQUEL.Data.FolderContentStruct In wizCls.SequelConnection.SwsRepository.CurrentFolderContents
            If content.cls = "folder" Then
                With curNode.Nodes.Add(content.id, content.text, 0)
                    ' The placeholder child makes the folder expandable, and AfterExpand
                    ' recognizes it by its text.
                    .Nodes.Add("loading...")
                    .SelectedImageIndex = .ImageIndex
                End With
            Else
                With curNode.Nodes.Add(content.id, content.text, 2)
                    .SelectedImageIndex = .ImageIndex
                End With
            End If
        Next content

    End Sub
#End Region

#Region "Control Events"
    Private Sub tvwTemplates_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwTemplates.AfterExpand
        ' Expansions while the tree lacks focus, such as the Expand call during loading, are
        ' ignored.
        If Not Me.ActiveControl Is tvwTemplates Then Exit Sub
        ' Only a node whose sole child is the placeholder is loaded, so each folder is fetched at
        ' most once.
        If e.Node.Nodes.Count = 1 _
        AndAlso e.Node.Nodes(0).Text = "loading..." Then
            LoadCurrentFolderContents(e.Node)
        End If
    End Sub


    Private Sub tvwTemplates_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwTemplates.AfterSelect
        ' Next follows the selection, and ButtonsEnabledChange is raised on both paths so
        ' listeners pick up the new state.
        If ViewSelected() = False Then
            NextButtonEnabled = False
            RaiseEvent ButtonsEnabledChange()
            Exit Sub
        End If

        NextButtonEnabled = True
        RaiseEvent ButtonsEnabledChange()
    End Sub

    Private Sub tvwTemplates_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwTemplates.NodeMouseDoubleClick

        ' A double-click on a folder or on empty space does nothing.
        If ViewSelected() = False Then Exit Sub
        wizCls.WizardStepForward()

    End Sub
#End Region

End Class
End Namespace
