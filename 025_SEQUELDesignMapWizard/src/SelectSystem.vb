Option Strict On
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Collections.Generic
Imports System.ComponentModel
Imports SEQUEL.iSeries
Imports Resources = SEQUEL.Design.Map.Wizard.My.Resources
Imports SEQUEL.Common.Utilities

''' <summary>
''' This control holds all the widgets for selecting a view
''' on a system choosed by the user.
''' </summary>
''' <remarks></remarks>
Public Class SelectSystem
    Inherits System.Windows.Forms.UserControl

    Private Const LIBRARY_SPLITTER As Char = "\"c

    Private _systemAdaptor As ISystemAdaptor

    Private _systemName As String
    Private _libraryName As String
    Private _viewName As String
    'whether or not the view name is an invalid object name
    Private _invalidViewName As Boolean

    Public Event SystemNameChanged As System.EventHandler
    Public Event LibraryNameChanged As System.EventHandler
    Public Event ViewNameChanged As System.EventHandler
    Public Event InvalidViewNameChanged As System.EventHandler

    Public Event ShowBusy As EventHandler(Of MessageEventArgs)
    Public Event ShowFree As System.EventHandler

    Public Sub New()
        InitializeComponent()

        'Set the default system adaptor for the system control
        _systemAdaptor = SystemFactory.GetSystemAdaptor()

        InitializeSelectSystemLabel()
        InitializeSelectSystemCombo()

        Me.SelectViewLabel.Text = Resources.LabelSelectView
        Me.LibraryLabel.Text = Resources.LabelSelectLibrary
        Me.BrowseButton.Text = Resources.ButtonBrowse
    End Sub

    Public ReadOnly Property InvalidViewName() As Boolean
        Get
            Return _invalidViewName
        End Get
    End Property

    Public Property SystemName() As String
        Get
            Return _systemName
        End Get
        Set(ByVal newSystemName As String)

            ' The stored name is read back from the combo, not taken from the argument: FindStringExact
            ' ignores case, so "sys1" can select and store "SYS1". Empty or
            ' Nothing leaves the combo alone and stores whatever is selected. Changing the
            ' selection re-enters this setter through SelectedIndexChanged, so listeners may get
            ' the event twice.
            If _systemName <> newSystemName Then
                SetSystemNameToCombo(newSystemName)

                _systemName = GetSystemName()

                Me.OnSystemNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LibraryName() As String
        Get
            Return _libraryName
        End Get
        Set(ByVal newLibraryName As String)
            ' VB string comparison treats Nothing and "" as equal, so clearing an unset name
            ' raises no event.
            If _libraryName <> newLibraryName Then
                _libraryName = newLibraryName

                ' Setting the text fires LibraryNameText_TextChanged, which calls back into this
                ' setter; the equality check above ends that loop.
                Me.LibraryNameText.Text = _libraryName

                Me.OnLibraryNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ViewName() As String
        Get
            Return _viewName
        End Get
        Set(ByVal newViewName As String)
            If _viewName <> newViewName Then
                _viewName = newViewName

                Me.ViewNameText.Text = _viewName

                Me.OnViewNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    'The control that should have the initial focus when the control is displayed.
    'Added as part of the requirement for bug# 172121
    Public ReadOnly Property InitialControl() As System.Windows.Forms.Control
        Get
            Return Me.SelectSystemCombo
        End Get
    End Property

    Private Sub OnSystemNameChanged(ByVal e As EventArgs)
        RaiseEvent SystemNameChanged(Me, e)
        ' Every name change also raises Validated so the hosting page can re-check its state.
        Me.OnValidated(e)
    End Sub

    Private Sub OnLibraryNameChanged(ByVal e As EventArgs)
        RaiseEvent LibraryNameChanged(Me, e)
        Me.OnValidated(e)
    End Sub

    Private Sub OnViewNameChanged(ByVal e As EventArgs)
        RaiseEvent ViewNameChanged(Me, e)
        Me.OnValidated(e)
    End Sub

    Private Sub OnInvalidViewNameChanged(ByVal e As EventArgs)
        RaiseEvent InvalidViewNameChanged(Me, e)
    End Sub

    Private Sub OnShowBusy(ByVal e As MessageEventArgs)
        RaiseEvent ShowBusy(Me, e)
    End Sub

    Private Sub OnShowFree(ByVal e As EventArgs)
        RaiseEvent ShowFree(Me, e)
    End Sub

    Private Sub InitializeSelectSystemLabel()
        With Me.SelectSystemLabel
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left
            .Text = Resources.LabelSelectSystem
        End With ' Me.SelectSystemLabel
    End Sub

    Private Sub InitializeSelectSystemCombo()

        Me.SelectSystemCombo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        'Load the systems in the combo
        Dim systems As IList(Of ISystemInfo) = _systemAdaptor.GetSystems()

        Dim index As Integer
        For Each systemInfo As ISystemInfo In systems
            index = Me.SelectSystemCombo.Items.Add(systemInfo)

            If (systemInfo.IsDefaultSystem) Then
                Debug.Assert(index >= 0)
                ' Selecting an item raises SelectedIndexChanged and sets SystemName during
                ' construction, before any handler is attached. If several systems are marked
                ' default, the last one wins.
                Me.SelectSystemCombo.SelectedIndex = index
            End If ' If the default system
        Next

        'Default to the first one if none is marked default.
        If Me.SelectSystemCombo.SelectedIndex = -1 AndAlso Me.SelectSystemCombo.Items.Count > 0 Then
            Me.SelectSystemCombo.SelectedIndex = 0
        End If
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim systemInfo As ISystemInfo = TryCast(Me.SelectSystemCombo.SelectedItem, ISystemInfo)
        Try
            If (systemInfo IsNot Nothing) Then
                ' The connection call runs on the UI thread, so this message stays up until it
                ' returns.
                OnShowBusy(New MessageEventArgs("Connecting to server..."))

                If ConnectToServer(systemInfo) Then
                    OnShowBusy(New MessageEventArgs("Browsing views..."))

                    ShowBrowseDialog(systemInfo)
                End If
            Else
                RtlAwareMessageBox.Show(Me, Resources.ExceptionSelectValidSystem)
            End If
        Finally
            ' Raised on every path, including a failed connection, no selected system or a
            ' connection or dialog call that throws.
            OnShowFree(EventArgs.Empty)
        End Try
    End Sub

    Private Sub ShowBrowseDialog(ByVal systemInfo As ISystemInfo)
        Dim newLibraryName As String = ""
        Dim newFileName As String = ""

        Dim result As DialogResult = _systemAdaptor.ShowOpenViewDialog(systemInfo, newLibraryName, newFileName, _
                                    CType(Me.HelpProvider1.GetHelpKeyword(Me), Integer), Me)

        ' Library is set before view, and each setter raises its own changed event.
        If (result = Windows.Forms.DialogResult.OK) Then
            LibraryName = newLibraryName
            ViewName = newFileName
        End If
    End Sub

    'Return true if successfully connects; otherwise false.
    Private Function ConnectToServer(ByVal systemInfo As ISystemInfo) As Boolean
        Return _systemAdaptor.OpenConnection(systemInfo.SystemName)
    End Function

    Private Function GetSystemName() As String

        Dim systemName As String = ""

        Dim systemInfo As ISystemInfo = TryCast(Me.SelectSystemCombo.SelectedItem, ISystemInfo)

        If (systemInfo IsNot Nothing) Then
            systemName = systemInfo.SystemName
        End If

        Return systemName
    End Function

    Private Sub SelectSystemCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectSystemCombo.SelectedIndexChanged
        Dim systemInfo As ISystemInfo = TryCast(Me.SelectSystemCombo.SelectedItem, ISystemInfo)

        If (systemInfo IsNot Nothing) Then
            SystemName = systemInfo.SystemName
        End If

    End Sub

    Private Sub SetSystemNameToCombo(ByVal newSystemName As String)
        If (Not String.IsNullOrEmpty(newSystemName)) Then
            ' FindStringExact returns -1 when nothing matches, which clears the selection before the
            ' fallback below adds a new item.
            Me.SelectSystemCombo.SelectedIndex = Me.SelectSystemCombo.FindStringExact(newSystemName)

            If Me.SelectSystemCombo.SelectedIndex = -1 Then
                'Adding additional system which is not in the ini file, e.g. from the history info
                Dim systemInfo As ISystemInfo = SystemFactory.GetSystemInfo()
                systemInfo.SystemName = newSystemName

                ' Items.Add returns the new item's index, so the added system becomes the
                ' selection.
                Me.SelectSystemCombo.SelectedIndex = Me.SelectSystemCombo.Items.Add(systemInfo)
            End If
        End If
    End Sub

    Private Sub ViewNameText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewNameText.TextChanged
        Me.ViewName = Me.ViewNameText.Text
    End Sub

    Private Sub LibraryNameText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LibraryNameText.TextChanged
        Me.LibraryName = LibraryNameText.Text
    End Sub


End Class
