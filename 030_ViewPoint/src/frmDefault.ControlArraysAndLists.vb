' Puts the form's separately named controls into indexed arrays and attaches one shared handler
' per event to each group, so a handler can serve any member; GetControlArrayIndex gets a
' control's position back from the digits at the end of its name. The file also fills the
' dropdowns with fixed option keywords, converts date and time separator keywords to and from
' their characters, lets the user pick a font shown on a label, and lists servers from the
' connection's host list. FillComboBoxes and fillRemoteDBlist use cboDefault, cboDesign and
' cboExecute through the arrays, so LoadControlArrays must run before them.
Imports System.Drawing.Printing
Imports System.IO
Imports OBTARIX.SEQUEL.DataQCom
Imports SEQUEL.Data
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Dashboard

Partial Friend Class frmDefault
    Inherits Form

#Region "Class data"
#End Region

#Region "Constructor"

#End Region

#Region "Properties"
    Public WithEvents _lblFieldLabel_2 As Label
    Public WithEvents cboPaperOrientation As ComboBox
    Public WithEvents FramePlus2 As GroupBox
    Public WithEvents _optExcel_1 As RadioButton
    Public WithEvents _optExcel_0 As RadioButton
    ''' <summary>
    ''' After LoadControlArrays this group box is also reached as fraSuppress(1), and _fraSuppress_0
    ''' as fraSuppress(0).
    ''' </summary>
    Public WithEvents _fraSuppress_1 As GroupBox
    Public WithEvents _optGrpHdr_1 As RadioButton
    Public WithEvents _optGrpHdr_0 As RadioButton
    Public WithEvents _fraSuppress_0 As GroupBox
    Public WithEvents _optRptHdr_1 As RadioButton
    Public WithEvents _optRptHdr_0 As RadioButton
    Public WithEvents FramePlus1 As GroupBox
    Public WithEvents _optHTML_1 As RadioButton
    Public WithEvents _optHTML_0 As RadioButton
    Public WithEvents lblFont As Label
    Public WithEvents _lblFieldLabel_1 As Label
    Public WithEvents cmdFont As Button
    Public WithEvents _lblFieldLabel_3 As Label
    Public WithEvents cboPaperSize As ComboBox
    Public WithEvents cboSyntax As ComboBox
    Public WithEvents lblSyntax As Label
    ''' <summary>
    ''' Supplies the SEQUEL version, default database and host list that FillComboBoxes and
    ''' fillRemoteDBlist read.
    ''' </summary>
    Public WithEvents dftConnection As SEQUELconnection
#End Region

#Region "Methods"
    ''' <summary>
    ''' Each slot i receives the control whose name ends in _i, which is the number
    ''' GetControlArrayIndex returns for it. AddHandler adds a new subscription on every call, so
    ''' running this twice would make each handler fire twice per event.
    ''' </summary>
    Private Sub LoadControlArrays()
        cboDefault(0) = _cboDefault_0
        cboDefault(1) = _cboDefault_1
        cboDefault(2) = _cboDefault_2
        cboDefault(3) = _cboDefault_3
        cboDefault(4) = _cboDefault_4
        cboDefault(5) = _cboDefault_5
        cboDefault(6) = _cboDefault_6
        cboDefault(7) = _cboDefault_7
        cboDefault(8) = _cboDefault_8
        cboDefault(9) = _cboDefault_9
        ' The loop bounds must match the slots filled above, because every cboDefault member
        ' shares the same three handlers.
        For i = 0 To 9
            AddHandler cboDefault(i).SelectedIndexChanged, AddressOf cboDefault_SelectedIndexChanged
            AddHandler cboDefault(i).TextChanged, AddressOf cboDefault_TextChanged
            AddHandler cboDefault(i).DropDown, AddressOf cboDefault_DropDown
        Next
        cboDesign(0) = _cboDesign_0
        cboDesign(1) = _cboDesign_1
        cboDesign(2) = _cboDesign_2
        cboDesign(3) = _cboDesign_3
        cboDesign(4) = _cboDesign_4
        cboDesign(5) = _cboDesign_5
        For i = 0 To 5
            AddHandler cboDesign(i).TextChanged, AddressOf cboDesign_TextChanged
            AddHandler cboDesign(i).DropDown, AddressOf cboDesign_DropDown
        Next
        cboExecute(0) = _cboExecute_0
        cboExecute(1) = _cboExecute_1
        For i = 0 To 1
            AddHandler cboExecute(i).TextChanged, AddressOf cboExecute_TextChanged
            AddHandler cboExecute(i).KeyPress, AddressOf cboExecute_KeyPress
        Next
        ' chkPrint, fraSuppress and optExecute are only put into arrays here; no handlers are
        ' attached to them.
        chkPrint(0) = _chkPrint_0
        chkPrint(1) = _chkPrint_1
        chkPrint(2) = _chkPrint_2
        cmdBrowse(0) = _cmdBrowse_0
        cmdBrowse(1) = _cmdBrowse_1
        cmdBrowse(2) = _cmdBrowse_2
        cmdBrowse(3) = _cmdBrowse_3
        For i = 0 To 3
            AddHandler cmdBrowse(i).Click, AddressOf cmdBrowse_Click
        Next
        fraSuppress(0) = _fraSuppress_0
        fraSuppress(1) = _fraSuppress_1
        optExecute(0) = _optExecute_0
        optExecute(1) = _optExecute_1
        txtPrint(0) = _txtPrint_0
        txtPrint(1) = _txtPrint_1
        txtPrint(2) = _txtPrint_2
        txtPrint(3) = _txtPrint_3
        txtPrint(4) = _txtPrint_4
        txtPrint(5) = _txtPrint_5
        For i = 0 To 5
            AddHandler txtPrint(i).KeyPress, AddressOf txtPrint_KeyPress
        Next
    End Sub
    ''' <summary>
    ''' Takes the digits after the final underscore, so "_cboDesign_5" gives 5. A name with no
    ''' trailing underscore and digits gives an empty match, and CShort of an empty string throws,
    ''' as does any number above 32767.
    ''' </summary>
    Private Function GetControlArrayIndex(control As Control) As Short
        Return CShort(System.Text.RegularExpressions.Regex.Match(control.Name, "_(\d*)$").Groups(1).Value)
    End Function
    Public Sub ChangeFont()
        Dim fd As New System.Windows.Forms.FontDialog()
        fd.Font = lblFont.Font
        fd.ShowColor = False
        fd.ShowApply = False
        fd.FontMustExist = True
        fd.ShowEffects = False
        ' The dialog result is not checked. On cancel, fd.Font keeps the preset label font, so the
        ' Equals test below exits without changing anything.
        fd.ShowDialog()
        If fd.Font.Equals(lblFont.Font) = True Then Exit Sub

        lblFont.Font = fd.Font
        lblFont.Text = fd.Font.Name + ", " + CStr(fd.Font.Size)
        ' Tag keeps the point size as a number, apart from the display text such as "Arial, 10".
        lblFont.Tag = fd.Font.Size
    End Sub
    ''' <summary>
    ''' One function converts both ways: a keyword gives its character and a character gives its
    ''' keyword. Input is trimmed first, so " / " returns "*SLASH". *JOB, *BLANK and *NONE map to
    ''' themselves, and anything else, including an empty string, gives *JOB.
    ''' </summary>
    Public Function ConvertDateSep(ByRef sep As String) As String
        Dim sTemp As String
        sTemp = Trim$(sep)
        Select Case sTemp
            Case "*JOB"
                ConvertDateSep = "*JOB"
            Case "*SLASH"
                ConvertDateSep = "/"
            Case "/"
                ConvertDateSep = "*SLASH"
            Case "*PERIOD"
                ConvertDateSep = "."
            Case "."
                ConvertDateSep = "*PERIOD"
            Case "*COMMA"
                ConvertDateSep = ","
            Case ","
                ConvertDateSep = "*COMMA"
            Case "*HYPHEN"
                ConvertDateSep = "-"
            Case "-"
                ConvertDateSep = "*HYPHEN"
            Case "*BLANK"
                ConvertDateSep = "*BLANK"
            Case "*NONE"
                ConvertDateSep = "*NONE"
            Case Else
                ConvertDateSep = "*JOB"
        End Select
    End Function
    ''' <summary>
    ''' Works like ConvertDateSep but has no hyphen case, so "-" or "*HYPHEN" falls through to *JOB.
    ''' </summary>
    Public Function ConvertTimeSep(ByRef sep As String) As String
        Dim sTemp As String

        sTemp = Trim$(sep)
        Select Case sTemp
            Case "*JOB"
                ConvertTimeSep = "*JOB"
            Case "*COLON"
                ConvertTimeSep = ":"
            Case ":"
                ConvertTimeSep = "*COLON"
            Case "*PERIOD"
                ConvertTimeSep = "."
            Case "."
                ConvertTimeSep = "*PERIOD"
            Case "*COMMA"
                ConvertTimeSep = ","
            Case ","
                ConvertTimeSep = "*COMMA"
            Case "*BLANK"
                ConvertTimeSep = "*BLANK"
            Case "*NONE"
                ConvertTimeSep = "*NONE"
            Case Else
                ConvertTimeSep = "*JOB"
        End Select
    End Function
    ''' <summary>
    ''' Items are added without clearing first, so a second call would list every option twice.
    ''' </summary>
    Public Sub FillComboBoxes()
        With cboDefault(0)
            .Items.Add("*LIBCRTAUT")
            .Items.Add("*USE")
            .Items.Add("*ALL")
            .Items.Add("*EXCLUDE")
            .Items.Add("*SAME")
        End With
        With cboDATFMT
            .Items.Add("*JOB")
            .Items.Add("*USA")
            .Items.Add("*ISO")
            .Items.Add("*EUR")
            .Items.Add("*JIS")
            .Items.Add("*MDY")
            .Items.Add("*YMD")
            .Items.Add("*DMY")
            .Items.Add("*JUL")
            .Items.Add("*JL1")
            .Items.Add("*FIELD")
        End With
        With cboDATSEP
            .Items.Add("*JOB")
            .Items.Add("*SLASH")
            .Items.Add("*PERIOD")
            .Items.Add("*COMMA")
            .Items.Add("*HYPHEN")
            .Items.Add("*BLANK")
            .Items.Add("*NONE")
        End With
        With cboTIMFMT
            .Items.Add("*JOB")
            .Items.Add("*USA")
            .Items.Add("*ISO")
            .Items.Add("*EUR")
            .Items.Add("*JIS")
            .Items.Add("*HMS")
            .Items.Add("*FIELD")
        End With
        With cboTIMSEP
            .Items.Add("*JOB")
            .Items.Add("*COLON")
            .Items.Add("*PERIOD")
            .Items.Add("*COMMA")
            .Items.Add("*BLANK")
            .Items.Add("*NONE")
        End With
        cboForm.Items.Add("*STD")
        With cboJTYPE
            .Items.Add("*INNER")
            .Items.Add("*PARTOUT")
            .Items.Add("*ONLYDFT")
        End With
        cboJORDER.Items.Add("*ANY")
        cboJORDER.Items.Add("*FILE")
        With cboExecute(0)
            .Items.Add("*NONE")
            .Items.Add("*ALL")
        End With
        cboExecute(1).Items.Add("*ALL")
        With cboDesign(0)
            .Items.Add("*SYSTEM")
            .Items.Add("*SEQUEL")
            ' This is a string comparison: *STRICT is offered only when the version text sorts at
            ' or after "10.16.000000".
            If dftConnection.SEQUELVersion >= "10.16.000000" Then .Items.Add("*STRICT")
        End With
    End Sub
    Private Sub fillRemoteDBlist()

        ' More than one item means the host list was loaded earlier. A list holding just one
        ' entry, such as the default database, is rebuilt.
        If cboDesign(5).Items.Count > 1 Then Exit Sub 'already got this info
        ' Any failing statement after this point is skipped and the method carries on, for example
        ' while reading the hosts.
        On Error Resume Next
        Dim dataBase As String = dftConnection.DftDataBase.Trim
        cboDesign(5).Items.Clear()
        'now fill up the server list
        Dim index As Integer
        For Each hst As SEQUELconnection.HostStruct In dftConnection.SequelHosts
            cboDesign(5).Items.Add(hst.Server)
        Next
        ' If the default database is not among the registered hosts, it is appended. This way the
        ' list always contains it, and it is the entry selected below.
        index = cboDesign(5).FindStringExact(dataBase)
        If index < 0 Then
            'add it to the list - it is an unregistered server name
            index = cboDesign(5).Items.Add(dataBase)
        End If
        cboDesign(5).SelectedIndex = index
    End Sub

#End Region

End Class
