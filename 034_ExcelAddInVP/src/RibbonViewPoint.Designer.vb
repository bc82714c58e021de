Partial Class RibbonViewPoint
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonViewPoint))
        Me.rtbViewPoint = Me.Factory.CreateRibbonTab()
        Me.rgpViews = Me.Factory.CreateRibbonGroup()
        Me.rbtnAddView = Me.Factory.CreateRibbonButton()
        Me.rbtnRefresh = Me.Factory.CreateRibbonSplitButton()
        Me.rbtnRefreshAll = Me.Factory.CreateRibbonButton()
        Me.rbtnRefreshSelect = Me.Factory.CreateRibbonButton()
        Me.rbtnReferences = Me.Factory.CreateRibbonButton()
        Me.Separator2 = Me.Factory.CreateRibbonSeparator()
        Me.rbtnAddExtendable = Me.Factory.CreateRibbonButton()
        Me.rbtnVariableProperties = Me.Factory.CreateRibbonButton()
        Me.Separator1 = Me.Factory.CreateRibbonSeparator()
        Me.rcboGoTo = Me.Factory.CreateRibbonComboBox()
        Me.rbtnDebug = Me.Factory.CreateRibbonButton()
        Me.Button1 = Me.Factory.CreateRibbonButton()
        Me.rtbViewPoint.SuspendLayout()
        Me.rgpViews.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbViewPoint
        '
        Me.rtbViewPoint.Groups.Add(Me.rgpViews)
        Me.rtbViewPoint.Label = "ViewPoint"
        Me.rtbViewPoint.Name = "rtbViewPoint"
        '
        'rgpViews
        '
        Me.rgpViews.Items.Add(Me.rbtnAddView)
        Me.rgpViews.Items.Add(Me.rbtnRefresh)
        Me.rgpViews.Items.Add(Me.rbtnReferences)
        Me.rgpViews.Items.Add(Me.Separator2)
        Me.rgpViews.Items.Add(Me.rbtnAddExtendable)
        Me.rgpViews.Items.Add(Me.rbtnVariableProperties)
        Me.rgpViews.Items.Add(Me.Separator1)
        Me.rgpViews.Items.Add(Me.rcboGoTo)
        Me.rgpViews.Items.Add(Me.rbtnDebug)
        Me.rgpViews.Items.Add(Me.Button1)
        Me.rgpViews.Label = "SEQUEL"
        Me.rgpViews.Name = "rgpViews"
        '
        'rbtnAddView
        '
        Me.rbtnAddView.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rbtnAddView.Image = CType(resources.GetObject("rbtnAddView.Image"), System.Drawing.Image)
        Me.rbtnAddView.Label = "Add View"
        Me.rbtnAddView.Name = "rbtnAddView"
        Me.rbtnAddView.ShowImage = True
        '
        'rbtnRefresh
        '
        Me.rbtnRefresh.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rbtnRefresh.Image = My.Resources.Resources.refresh
        Me.rbtnRefresh.Items.Add(Me.rbtnRefreshAll)
        Me.rbtnRefresh.Items.Add(Me.rbtnRefreshSelect)
        Me.rbtnRefresh.Label = "Refresh"
        Me.rbtnRefresh.Name = "rbtnRefresh"
        Me.rbtnRefresh.ScreenTip = "Button to refresh"
        '
        'rbtnRefreshAll
        '
        Me.rbtnRefreshAll.Label = "Refresh All"
        Me.rbtnRefreshAll.Name = "rbtnRefreshAll"
        Me.rbtnRefreshAll.ShowImage = True
        Me.rbtnRefreshAll.SuperTip = "Refresh All Views Now"
        '
        'rbtnRefreshSelect
        '
        Me.rbtnRefreshSelect.Label = "Select View(s)"
        Me.rbtnRefreshSelect.Name = "rbtnRefreshSelect"
        Me.rbtnRefreshSelect.ShowImage = True
        Me.rbtnRefreshSelect.SuperTip = "Click here to select which view(s) to refresh"
        '
        'rbtnReferences
        '
        Me.rbtnReferences.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rbtnReferences.Image = My.Resources.Resources.reference
        Me.rbtnReferences.Label = "View References"
        Me.rbtnReferences.Name = "rbtnReferences"
        Me.rbtnReferences.ScreenTip = "Click here to see Views reference & position information"
        Me.rbtnReferences.ShowImage = True
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        '
        'rbtnAddExtendable
        '
        Me.rbtnAddExtendable.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rbtnAddExtendable.Image = My.Resources.Resources.excel_logo
        Me.rbtnAddExtendable.Label = "Extendable Area"
        Me.rbtnAddExtendable.Name = "rbtnAddExtendable"
        Me.rbtnAddExtendable.ShowImage = True
        '
        'rbtnVariableProperties
        '
        Me.rbtnVariableProperties.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rbtnVariableProperties.Image = My.Resources.Resources.variable
        Me.rbtnVariableProperties.Label = "Query Variable"
        Me.rbtnVariableProperties.Name = "rbtnVariableProperties"
        Me.rbtnVariableProperties.ShowImage = True
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'rcboGoTo
        '
        Me.rcboGoTo.Label = "Quick GoTo"
        Me.rcboGoTo.Name = "rcboGoTo"
        Me.rcboGoTo.ScreenTip = "GoTo/Jump to a View"
        Me.rcboGoTo.Text = Nothing
        '
        'rbtnDebug
        '
        Me.rbtnDebug.Label = "DEBUG"
        Me.rbtnDebug.Name = "rbtnDebug"
        Me.rbtnDebug.Visible = False
        '
        'Button1
        '
        Me.Button1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button1.Image = My.Resources.Resources.view_refresh
        Me.Button1.Label = "Proof Of Concept 11.13"
        Me.Button1.Name = "Button1"
        Me.Button1.ScreenTip = "For DEV/Testing Purpose only"
        Me.Button1.ShowImage = True
        Me.Button1.Visible = False
        '
        'RibbonViewPoint
        '
        Me.Name = "RibbonViewPoint"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.rtbViewPoint)
        Me.rtbViewPoint.ResumeLayout(False)
        Me.rtbViewPoint.PerformLayout()
        Me.rgpViews.ResumeLayout(False)
        Me.rgpViews.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rtbViewPoint As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents rgpViews As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents rbtnAddView As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbtnRefresh As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents rbtnRefreshAll As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbtnRefreshSelect As Microsoft.Office.Tools.Ribbon.RibbonButton
    Public WithEvents rcboGoTo As Microsoft.Office.Tools.Ribbon.RibbonComboBox
    Friend WithEvents rbtnReferences As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents rbtnAddExtendable As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbtnVariableProperties As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbtnDebug As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
