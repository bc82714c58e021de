Option Strict Off
Option Explicit On

''' <summary>Choice of the JDE environment and role to work in, from those the data source offers.</summary>
Friend Class frmLoginJde
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboEnvironment As System.Windows.Forms.ComboBox
    Friend WithEvents cboRole As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Kept in the same order as cboEnvironment's items, so a combo index is also an index into
    ''' this list.
    ''' </summary>
    Private mvarEnvironments As List(Of JdeEnvironmentStruct)
    ''' <summary>
    ''' The data source's role. It is looked for again in each environment's roles whenever the
    ''' environment changes.
    ''' </summary>
    Private mvarRole As String = ""

    Public Sub New()
        MyBase.New()
        ' DropDownList allows only entries from the list, so selection can never be free text.
        cboEnvironment = New System.Windows.Forms.ComboBox With {.Location = New Point(96, 12), .Size = New Size(180, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        cboRole = New System.Windows.Forms.ComboBox With {.Location = New Point(96, 40), .Size = New Size(180, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        ' Both buttons close the form through DialogResult without any check. After OK, either
        ' property can still be "" when its list was empty.
        cmdOK = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(120, 72), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.OK}
        cmdCancel = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(201, 72), .Size = New Size(75, 23), .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Text = "JDE Environment and Role"
        ClientSize = New Size(288, 105)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New System.Windows.Forms.Control() {
            New System.Windows.Forms.Label With {.Text = "Environment:", .Location = New Point(8, 15), .AutoSize = True},
            New System.Windows.Forms.Label With {.Text = "Role:", .Location = New Point(8, 43), .AutoSize = True},
            cboEnvironment, cboRole, cmdOK, cmdCancel})
    End Sub

    ''' <summary>Lists the data source's environments, with its current environment and role chosen.</summary>
    Public Sub Initialize(ByVal ds As DataSourceStruct)
        ' A missing list becomes an empty one, so the loop below and the index lookup in the
        ' handler still work.
        mvarEnvironments = If(ds.jdeEnvRoleList, New List(Of JdeEnvironmentStruct))
        mvarRole = ds.jdeRole
        For Each env As JdeEnvironmentStruct In mvarEnvironments
            cboEnvironment.Items.Add(env.name)
        Next
        ' FindStringExact gives -1 when the name is absent, and Max then falls back to entry 0.
        ' For example, a match at index 2 gives Max(2, 0) = 2, and no match gives Max(-1, 0) = 0.
        ' With no items both values are -1 and nothing is selected. Setting the index raises
        ' SelectedIndexChanged, which fills the roles.
        cboEnvironment.SelectedIndex = Math.Max(cboEnvironment.FindStringExact(ds.jdeEnvironment), If(cboEnvironment.Items.Count > 0, 0, -1))
    End Sub

    Private Sub cboEnvironment_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboEnvironment.SelectedIndexChanged
        ' Cleared first so roles of the previous environment never linger. With no environment
        ' chosen the role list stays empty.
        cboRole.Items.Clear()
        If cboEnvironment.SelectedIndex < 0 Then Exit Sub
        ' Relies on the parallel order of mvarEnvironments and the combo's items.
        Dim roles As List(Of JdeRoleStruct) = mvarEnvironments(cboEnvironment.SelectedIndex).roles
        If roles IsNot Nothing Then
            For Each role As JdeRoleStruct In roles
                cboRole.Items.Add(role.name)
            Next
        End If
        ' Same rule as for the environment: keep the data source's role if this environment offers
        ' it, otherwise take the first, otherwise select nothing.
        cboRole.SelectedIndex = Math.Max(cboRole.FindStringExact(mvarRole), If(cboRole.Items.Count > 0, 0, -1))
    End Sub

    Public ReadOnly Property SelectedEnvironment() As String
        Get
            ' Returns "" when nothing is selected.
            Return If(cboEnvironment.SelectedItem, "").ToString
        End Get
    End Property

    Public ReadOnly Property SelectedRole() As String
        Get
            Return If(cboRole.SelectedItem, "").ToString
        End Get
    End Property

End Class
