' Copies the settings of the currently loaded SEQUEL object (atrViewObj) into this attribute
' form's controls, with one loader each for client reports, reports, scripts and dashboards, plus
' loaders for object properties and remarks. LoadControlArrays gathers the individually named
' designer controls into indexed arrays and attaches shared event handlers, and the Load methods
' reach their controls through those arrays, so they rely on it having run first. The report and
' client report loaders share one pattern. The flag mbExplorerAttributes picks between an editable
' layout that checks whether the base object exists and a read-only layout. In both layouts a
' table name outranks a view name, and an empty view or the name "SQLEXEC" counts as having no
' base view.
#Region " imports "

Imports System.Environment
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports SEQUEL.Data
Imports SEQUEL.Data.SEQUELconnection
Imports SEQUEL.TemplateWizard
Imports SEQUEL.WizardFramework
Imports ViewPointNetGauge
#End Region

Partial Friend Class frmObjAtr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial class can attach to these
    ''' controls with Handles clauses.
    ''' </summary>
    Public WithEvents txtDashboardTitle As TextBox
    Public WithEvents Label13 As Label
    Public WithEvents lblSyntax As Label
    Public WithEvents lblDatabase As Label
    Public WithEvents cboSyntax As ComboBox
    Public WithEvents cboDatabase As ComboBox
    Public WithEvents ComboBox4 As ComboBox
    Public WithEvents ComboBox5 As ComboBox
    Public WithEvents ComboBox2 As ComboBox
    Public WithEvents ComboBox1 As ComboBox
    Public WithEvents ComboBox3 As ComboBox

#Region " Code common to all attribute forms and DEBUG "


    'UPGRADE_WARNING: Event atrConnection.pdfOverlayEvent may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public WithEvents atrConnection As SEQUELconnection  'Databse connection object made accessible.

    'UPGRADE_WARNING: Event atrViewObj.GotClauseItem may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public WithEvents atrViewObj As SEQUELobject

    ''' <summary>
    ''' Fills each control array from designer controls whose names end in "_n". Slots without a
    ''' control stay empty: fraView 0 and 3, and txtText 1. Each array gets a single shared handler,
    ''' so handlers have to work out which element raised the event, as GetControlArrayIndex does.
    ''' </summary>
    Private Sub LoadControlArrays()
        chkEmbeddedView(2) = _chkEmbeddedView_2
        chkEmbeddedView(3) = _chkEmbeddedView_3
        chkEmbeddedView(4) = _chkEmbeddedView_4
        ' Only elements 2 to 4 exist for the embedded view check boxes, so the loop bounds must
        ' match the assignments above it.
        For Index As Integer = 2 To 4
            AddHandler chkEmbeddedView(Index).CheckStateChanged, AddressOf Me.chkEmbeddedView_CheckStateChanged
        Next
        cmdBrowseView(2) = _cmdBrowseView_2
        cmdBrowseView(3) = _cmdBrowseView_3
        cmdBrowseView(4) = _cmdBrowseView_4
        For Index As Integer = 2 To 4
            AddHandler cmdBrowseView(Index).Click, AddressOf Me.cmdBrowseView_Click
        Next
        fraAttributes(0) = _fraAttributes_0
        fraAttributes(1) = _fraAttributes_1
        fraAttributes(2) = _fraAttributes_2
        fraAttributes(3) = _fraAttributes_3
        fraAttributes(4) = _fraAttributes_4
        fraAttributes(5) = _fraAttributes_5
        fraAttributes(6) = _fraAttributes_6
        fraAttributes(7) = _fraAttributes_7
        fraAttributes(8) = _fraAttributes_8
        fraAttributes(9) = _fraAttributes_9
        fraAttributes(10) = _fraAttributes_10
        ' The report loader pairs frame fraView(2) with the index 3 linked controls, and the
        ' client report loader pairs fraView(4) with index 4.
        fraView(1) = _fraView_1
        fraView(2) = _fraView_2
        fraView(4) = _fraView_4
        lblObjectProp(0) = _lblObjectProp_0
        lblObjectProp(1) = _lblObjectProp_1
        lblObjectProp(2) = _lblObjectProp_2
        lblObjectProp(3) = _lblObjectProp_3
        lblObjectProp(4) = _lblObjectProp_4
        lblObjectProp(5) = _lblObjectProp_5
        lblObjectProp(6) = _lblObjectProp_6
        lblObjectProp(7) = _lblObjectProp_7
        lblObjectProp(8) = _lblObjectProp_8
        txtLinkedLibrary(2) = _txtLinkedLibrary_2
        txtLinkedLibrary(3) = _txtLinkedLibrary_3
        txtLinkedLibrary(4) = _txtLinkedLibrary_4
        For Index As Integer = 2 To 4
            AddHandler txtLinkedLibrary(Index).Enter, AddressOf Me.txtLinkedLibrary_Enter
        Next
        txtLinkedName(2) = _txtLinkedName_2
        txtLinkedName(3) = _txtLinkedName_3
        txtLinkedName(4) = _txtLinkedName_4
        For Index As Integer = 2 To 4
            AddHandler txtLinkedName(Index).Enter, AddressOf Me.txtLinkedName_Enter
        Next
        txtPDF(0) = _txtPDF_0
        txtPDF(1) = _txtPDF_1
        txtPDF(2) = _txtPDF_2
        txtPDF(3) = _txtPDF_3
        txtPDF(4) = _txtPDF_4
        txtPDF(5) = _txtPDF_5
        txtPDF(6) = _txtPDF_6
        For Index As Integer = 0 To 6
            AddHandler txtPDF(Index).Enter, AddressOf Me.txtPDF_Enter
        Next
        txtText(0) = _txtText_0
        txtText(2) = _txtText_2
        txtText(3) = _txtText_3
        txtText(4) = _txtText_4
        txtText(5) = _txtText_5
        ' Index 1 is skipped because txtText(1) is never assigned, and AddHandler on an empty slot
        ' would throw a NullReferenceException.
        For Index As Integer = 0 To 5
            If Index <> 1 Then AddHandler txtText(Index).Enter, AddressOf Me.txtText_Enter
        Next
    End Sub

    ''' <summary>
    ''' Takes the digits after the last underscore in the control's name, so "_txtPDF_6" gives 6. A
    ''' name with no trailing "_" plus digits leaves the group empty, and CShort("") then throws
    ''' InvalidCastException.
    ''' </summary>
    Private Function GetControlArrayIndex(control As Control) As Short
        Return CShort(System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value)
    End Function

    'used to load attributes for client reports.
    ' they are document based and may reside in a number of different libraries
    Public Sub LoadClientReportAttributes()
        ' Any failing step, such as an ObjectExists call or a property read, is skipped and
        ' loading continues, so the form can end up only partly filled without any error showing.
        On Error Resume Next

        With atrViewObj
            ' The view name and library are written first. The table branch below overwrites them
            ' when a table name is present.
            txtText(4).Text = .ReportText
            txtLinkedName(4).Text = .viewName
            If Not .ViewLibIsLibl Then
                txtLinkedLibrary(4).Text = .ViewLibrary
            Else
                txtLinkedLibrary(4).Text = "*LIBL"
            End If
            ' Keeps the formatted SQL text on the embedded view check box's Tag.
            chkEmbeddedView(4).Tag = modDesignCommon.FormattedSQL(atrViewObj)

            ' The explorer layout checks that the base object exists as a *USRSPC object. A
            ' missing object is marked by appending to the frame caption and turning the name and
            ' library red.
            If mbExplorerAttributes Then
                If Len(atrViewObj.TableName) > 0 Then
                    If Not modCommon.ObjectExists(atrConnection, atrViewObj.TableName, atrViewObj.TableLibrary, "*USRSPC") Then
                        ' The marker is appended with &=, so each call on the same form adds it
                        ' again.
                        fraView(4).Text &= " (Object Not Found) "
                        txtLinkedName(4).ForeColor = Drawing.Color.Red
                        txtLinkedLibrary(4).ForeColor = Drawing.Color.Red
                    End If
                    _lblTable_1.Text = "Table:"
                    txtLinkedName(4).Text = atrViewObj.TableName
                    If Not .TableLibIsLibl Then
                        txtLinkedLibrary(4).Text = atrViewObj.TableLibrary
                    Else
                        txtLinkedLibrary(4).Text = "*LIBL"
                    End If
                    chkEmbeddedView(4).Enabled = False
                    cmdBrowseView(4).Enabled = False
                Else
                    ' An empty view name or "SQLEXEC" means there is no linked view. The fields
                    ' are blanked and the embedded check box is forced on.
                    If Len(.viewName) > 0 And Not .viewName = "SQLEXEC" Then
                        If Not modCommon.ObjectExists(atrConnection, atrViewObj.viewName, atrViewObj.ViewLibrary, "*USRSPC") Then
                            fraView(4).Text &= " (Object Not Found) "
                            txtLinkedName(4).ForeColor = Drawing.Color.Red
                            txtLinkedLibrary(4).ForeColor = Drawing.Color.Red
                        End If
                        txtLinkedName(4).Enabled = True
                        txtLinkedLibrary(4).Enabled = True
                        chkEmbeddedView(4).Enabled = False
                    Else
                        txtLinkedName(4).Text = Nothing
                        txtLinkedLibrary(4).Text = Nothing
                        chkEmbeddedView(4).Enabled = True
                        chkEmbeddedView(4).CheckState = CheckState.Checked
                    End If
                End If
            Else
                ' The read-only layout disables editing and browsing. The embedded check box can
                ' be changed only when there is a named view.
                txtLinkedLibrary(4).Enabled = False
                txtLinkedName(4).Enabled = False
                cmdBrowseView(4).Enabled = False
                If Len(.viewName) > 0 And Not .viewName = "SQLEXEC" Then
                    chkEmbeddedView(4).Enabled = True
                Else
                    txtLinkedName(4).Text = Nothing
                    txtLinkedLibrary(4).Text = Nothing
                    chkEmbeddedView(4).CheckState = CheckState.Checked
                    chkEmbeddedView(4).Enabled = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fetches the OBJD0400 description of the object as a *USRSPC and fills property labels 0 to 8
    ''' in a fixed order. There is no error trap here, so a failed lookup raises to the caller.
    ''' </summary>
    Private Sub LoadExtendedProperties()
        Dim szSaveSize As Single
        Dim osd As OS400ObjDesc = atrViewObj.SEQUELconnection.GetObjectDescription(atrViewObj.ObjectLibrary, atrViewObj.ObjectName, "*USRSPC", SEQUELconnection.ObjectDetail.OBJD0400)

        ' The size is the multiplier times the unit, so a multiplier of 4 with a unit of 4096
        ' shows 16384.
        szSaveSize = osd.ObjSizeMult * osd.ObjSizeUnit
        lblObjectProp(0).Text = CStr(szSaveSize)
        lblObjectProp(1).Text = osd.Owner
        lblObjectProp(2).Text = osd.Creator
        lblObjectProp(3).Text = modViewPoint.ConvertAS400Date(osd.CrtDateTime)
        lblObjectProp(4).Text = modViewPoint.ConvertAS400Date(osd.SaveDateTime)
        lblObjectProp(5).Text = modViewPoint.ConvertAS400Date(osd.RestoreDateTime)
        lblObjectProp(6).Text = modViewPoint.ConvertAS400Date(osd.LastUsedDate)
        lblObjectProp(7).Text = CStr(osd.DaysUsed)
        lblObjectProp(8).Text = osd.CreatorSystem
    End Sub

    Private Sub loadRemarks()
        'loads remarks for queries and reports
        txtRemarks.Text = atrViewObj.ObjectRemarks
    End Sub

    'loads report attributes.  These include the report base object as well.
    Public Sub LoadReportAttributes()
        ' Errors are resumed past here too. A bad value stops only its own step, and the rest of
        ' the form still loads.
        On Error Resume Next

        Dim i As Short

        chkEmbeddedView(3).Tag = modDesignCommon.FormattedSQL(atrViewObj)

        ' Follows the client report logic but uses the index 3 controls and frame fraView(2). In
        ' the explorer layout this method also disables the form width and enables browsing for a
        ' linked view. In the read-only layout it labels the base object "View:".
        If mbExplorerAttributes Then
            txtFormWidth.Enabled = False
            If Len(atrViewObj.TableName) > 0 Then
                If Not modCommon.ObjectExists(atrConnection, atrViewObj.TableName, atrViewObj.TableLibrary, "*USRSPC") Then
                    fraView(2).Text &= " (Object Not Found) "
                    txtLinkedName(3).ForeColor = Drawing.Color.Red
                    txtLinkedLibrary(3).ForeColor = Drawing.Color.Red
                End If
                lblBaseObj.Text = "Table:"
                txtLinkedName(3).Text = atrViewObj.TableName
                If Not atrViewObj.TableLibIsLibl Then
                    txtLinkedLibrary(3).Text = atrViewObj.TableLibrary
                Else
                    txtLinkedLibrary(3).Text = "*LIBL"
                End If
                chkEmbeddedView(3).Enabled = False
                cmdBrowseView(3).Enabled = False
            Else
                If Len(atrViewObj.viewName) > 0 And Not atrViewObj.viewName = "SQLEXEC" Then
                    If Not modCommon.ObjectExists(atrConnection, atrViewObj.viewName, atrViewObj.ViewLibrary, "*USRSPC") Then
                        fraView(2).Text &= " (Object Not Found) "
                        txtLinkedName(3).ForeColor = Drawing.Color.Red
                        txtLinkedLibrary(3).ForeColor = Drawing.Color.Red
                    End If
                    txtLinkedName(3).Text = atrViewObj.viewName
                    If Not atrViewObj.ViewLibIsLibl Then
                        txtLinkedLibrary(3).Text = atrViewObj.ViewLibrary
                    Else
                        txtLinkedLibrary(3).Text = "*LIBL"
                    End If
                    txtLinkedName(3).Enabled = True
                    txtLinkedLibrary(3).Enabled = True
                    cmdBrowseView(3).Enabled = True
                    chkEmbeddedView(3).Enabled = False
                Else
                    txtLinkedName(3).Text = Nothing
                    txtLinkedLibrary(3).Text = Nothing
                    chkEmbeddedView(3).Enabled = True
                    chkEmbeddedView(3).CheckState = CheckState.Checked
                End If
            End If
        Else
            txtLinkedLibrary(3).Enabled = False
            txtLinkedName(3).Enabled = False
            cmdBrowseView(3).Enabled = False
            ' The read-only layout still shows a table ahead of a view, but the embedded option is
            ' locked whenever a table is the base.
            If Len(atrViewObj.TableName) > 0 Then
                lblBaseObj.Text = "Table:"
                txtLinkedName(3).Text = atrViewObj.TableName
                If Not atrViewObj.TableLibIsLibl Then
                    txtLinkedLibrary(3).Text = atrViewObj.TableLibrary
                Else
                    txtLinkedLibrary(3).Text = "*LIBL"
                End If
                chkEmbeddedView(3).Enabled = False
            Else
                If Len(atrViewObj.viewName) > 0 And Not atrViewObj.viewName = "SQLEXEC" Then
                    lblBaseObj.Text = "View:"
                    txtLinkedName(3).Text = atrViewObj.viewName
                    If Not atrViewObj.ViewLibIsLibl Then
                        txtLinkedLibrary(3).Text = atrViewObj.ViewLibrary
                    Else
                        txtLinkedLibrary(3).Text = "*LIBL"
                    End If
                    chkEmbeddedView(3).Enabled = True
                Else
                    chkEmbeddedView(3).CheckState = CheckState.Checked
                    chkEmbeddedView(3).Enabled = False
                    txtLinkedName(3).Text = Nothing
                    txtLinkedLibrary(3).Text = Nothing
                End If
            End If
        End If
        txtText(3).Text = atrViewObj.ReportText
        txtReportFooting.Text = atrViewObj.ReportFooting
        txtCopies.Text = CStr(atrViewObj.ReportCopies)
        txtFormLength.Text = CStr(atrViewObj.ReportFormLength)
        txtFormWidth.Text = CStr(atrViewObj.ReportFormWidth)
        txtFormOverflow.Text = CStr(atrViewObj.ReportFormOverflow)
        ' Selects the first LPI item whose value equals the stored LPI exactly as a Double. If
        ' nothing matches, the current selection is left as it is.
        For i = 0 To cboFormLPI.Items.Count - 1
            If atrViewObj.ReportLPI = CDbl(cboFormLPI.Items(i)) Then
                cboFormLPI.SelectedIndex = i  ' Set control's text to retrieved value
                Exit For
            End If
        Next
        ' CPI items are compared after truncation with Fix, so a stored CPI of 10.5 selects the
        ' first item whose whole part is 10.
        For i = 0 To cboFormCPI.Items.Count - 1
            If Fix(atrViewObj.ReportCPI) = Fix(cboFormCPI.Items(i)) Then
                cboFormCPI.SelectedIndex = i  ' Set control's text to retrieved value
                Exit For
            End If
        Next
        txtFormType.Text = atrViewObj.ReportFormType
        ' The stored flags map straight to check states, and each flag always overwrites whatever
        ' state the box had before.
        If atrViewObj.ReportHoldOnOutQueue Then
            chkHold.CheckState = CheckState.Checked
        Else
            chkHold.CheckState = CheckState.Unchecked
        End If

        If atrViewObj.ReportSaveAfterPrint Then
            chkSave.CheckState = CheckState.Checked
        Else
            chkSave.CheckState = CheckState.Unchecked
        End If
    End Sub


    ''' <summary>
    ''' Has no error trap, so a failure in font loading or statement reading raises to the caller.
    ''' </summary>
    Public Sub LoadScriptAttributes()
        Dim stm As ScriptStatement
        rtfScriptStmts.SelectionHangingIndent = 20
        ' The rich text box is passed to LoadFont through a Control variable and then assigned
        ' back to the field.
        Dim font As Control = rtfScriptStmts
        modRegistry.LoadFont("ScriptFont", font)
        rtfScriptStmts = font
        ' Rebuilds the font one point smaller than the loaded size. A loaded size of 1 point or
        ' less gives a size of zero or below, and the Font constructor then throws
        ' ArgumentException.
        rtfScriptStmts.Font = New Drawing.Font(rtfScriptStmts.Font.Name, rtfScriptStmts.Font.SizeInPoints - 1, rtfScriptStmts.Font.Style)
        With atrViewObj
            txtText(5).Text = .ScriptText
            For Each stm In .ScriptStatements
                ' Appends each statement's command as its own line onto the existing text, so
                ' calling this method twice lists every statement twice.
                rtfScriptStmts.Text &= stm.Command_Renamed & vbNewLine
            Next stm
        End With
    End Sub

    ' for Dashboards
    Public Sub LoadDashboardAttributes()

        ' The temporary file path is kept in the form-level field dashboardGALRINOR, so it stays
        ' available after this method returns. The object's dashboard definition is then loaded
        ' using that path.
        dashboardGALRINOR = CreateTempFile("GALRINOR")
        With atrViewObj
            txtDashboardTitle.Text = .ObjectText
        End With

        atrViewObj.LoadVPTdef(dashboardGALRINOR)
        ' Only repository mode takes the repository loader. Every other connection mode falls
        ' through to the host loader.
        If atrViewObj.SEQUELconnection.SEQUELconnections.Mode = SEQUEL.Data.SEQUELconnections.enum_mode.repository Then
            LoadDashboardAttributesRepository()
        Else
            LoadDashboardAttributesHost()
        End If
    End Sub

#End Region
End Class
