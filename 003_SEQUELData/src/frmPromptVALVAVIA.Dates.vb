Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports SequelParserInterop

Partial Friend Class frmPromptVALVAVIA
    Inherits System.Windows.Forms.Form
    ' Macro's or Calculations
    '00/0/0    omit date
    '00/003/0  day of year
    '$(DateOffSet)/0/0   a date offset in days
    Public Function ValidateAllPrompts() As Boolean
        ' The result stays False unless some prompt reports an error, so True means validation
        ' failed.
        Dim HasError, Result As Boolean, iVarItr As Short

        For iVarItr = 1 To PromptedVarCnt
            ' Stops at the first prompt in error, so later prompts are not validated.
            Call ValidatePrompt(iVarItr, HasError)
            If HasError Then
                ValidateAllPrompts = True
                Exit For
            End If
        Next
    End Function
    Public Sub SetupDateControl()
        Dim Idx, G As Short

        'format the date separator
        Idx = tmpViewObj.ExecDateSep
        ' A zero view separator falls back to the job's separator code.
        If Idx = 0 Then
            Idx = CShort(tmpViewObj.SEQUELconnection.JobDateSep)
        End If
        Select Case Idx
            Case 5 'space
                strDateSep = " "
            Case 4 'comma
                strDateSep = ","
            Case 6 'none
                strDateSep = Nothing
            Case 2 'period
                strDateSep = "."
            Case 1 'slash
                strDateSep = "/"
            Case 3 'dash
                strDateSep = "-"
            Case Else  'default to job value
                strDateSep = "/"
        End Select

        ' Codes 0 and 10 both mean "use the job default".
        DateFmt = tmpViewObj.ExecDateFmt
        'format the date
        If DateFmt = 0 Or DateFmt = 10 Then 'use the job default
            DateFmt = CShort(tmpViewObj.SEQUELconnection.JobDateFormat)
        End If
        ' An asterisk marks where the separator goes, and XXX marks the three-digit day of year.
        ' Some formats force their own separator and override the one chosen above. An unlisted
        ' code leaves strDteFmt as it was.
        Select Case DateFmt
            Case 7 'ddmmyy
                strDteFmt = "dd*MM*yy"
            Case 3 'dd.mm.yyyy
                strDteFmt = "dd.MM.yyyy"
                strDateSep = "."
            Case 2, 4 'ccyy-mm-dd or yyyy-mm-dd
                strDteFmt = "yyyy-MM-dd"
                strDateSep = "-"
            Case 9 'yyyyddd
                strDteFmt = "yyyyXXX"
                strDateSep = Nothing
            Case 8 'yydddd
                strDteFmt = "yy*XXX"
            Case 5 'mmddyy
                strDteFmt = "MM*dd*yy"
            Case 1 'mm/dd/yyyy
                strDteFmt = "MM/dd/yyyy"
                strDateSep = "/"
            Case 6 'yymmdd
                strDteFmt = "yy*MM*dd"
        End Select
        ' With code 5 ("-") and format 5, "MM*dd*yy" becomes "MM-dd-yy". With "none", the
        ' asterisks are removed.
        strDteFmt = Replace(strDteFmt, "*", strDateSep) 'format with the date-separator chosen
    End Sub

    Public Function SetDefaultDate(ByRef dteVal As String) As String
        On Error GoTo L3
        Dim yy, dd, mm As Short, defDte As String 'so that conversion from to-string does not leave a leading space
        Dim defYY As Integer

        defDte = dteVal 'the properly formatted default date value
        ' Stripping the separator leaves a fixed-width digit string, so each format can slice by
        ' position. For example, "12/25/24" under format 5 becomes "122524", giving mm 12, dd 25,
        ' yy 24.
        defDte = Replace(defDte, strDateSep, "") 'for the case of a from-view's default value
        Select Case DateFmt
            Case 7 'ddmmyy ok
                If Len(defDte) = 6 Then
                    dd = CShort(Strings.Left(defDte, 2))
                    mm = CShort(Mid(defDte, 3, 2))
                    yy = CShort(safeRight(defDte, 2))
                End If
            Case 3 'dd.mm.yyyy
                If Len(defDte) = 8 Then
                    dd = CShort(Strings.Left(defDte, 2))
                    mm = CShort(Mid(defDte, 3, 2))
                    yy = CShort(Strings.Right(defDte, 4))
                End If
            Case 2, 4 'ccyy-mm-dd or yyyy-mm-dd
                If Len(defDte) = 8 Then
                    yy = CShort(Strings.Left(defDte, 4))
                    mm = CShort(Mid(defDte, 5, 2))
                    dd = CShort(Strings.Right(defDte, 2))
                End If
            Case 9 'yyyyddd
                If Len(defDte) = 7 Then
                    yy = CShort(Strings.Left(defDte, 4))
                    mm = 0
                    dd = CShort(Strings.Right(defDte, 3))
                    ' For day-of-year formats, mm is left at 0 and CalcJDate turns the ordinal day
                    ' into month and day.
                    Call CalcJDate(yy, mm, dd)
                End If
            Case 8 'yydddd
                If Len(defDte) = 5 Then
                    yy = CShort(Strings.Left(defDte, 2))
                    mm = 0
                    dd = CShort(Strings.Right(defDte, 3))
                    Call CalcJDate(yy, mm, dd)
                End If
            Case 5 'mmddyy
                ' Both 6 and 8 characters are accepted here, and the year is always read from the
                ' last two digits.
                If Len(defDte) = 6 Or Len(defDte) = 8 Then
                    mm = CShort(Strings.Left(defDte, 2))
                    dd = CShort(Mid(defDte, 3, 2))
                    yy = CShort(Strings.Right(defDte, 2))
                End If
            Case 1 'mm/dd/yyyy
                If Len(defDte) = 8 Then
                    mm = CShort(Strings.Left(defDte, 2))
                    dd = CShort(Mid(defDte, 3, 2))
                    yy = CShort(Strings.Right(defDte, 4))
                End If
            Case 6 'yymmdd
                If Len(defDte) = 6 Then
                    yy = CShort(Strings.Left(defDte, 2))
                    mm = CShort(Mid(defDte, 3, 2))
                    dd = CShort(Strings.Right(defDte, 2))
                End If
        End Select
        ' A length mismatch or unknown format leaves mm or dd at 0, and the result falls back to
        ' the current time.
        If mm = 0 Or dd = 0 Then 'blank date
            Call VPConnector.DebugPrint("frmPromptVALVAVIA_SetDefaultDate: invalid prompt date " & dteVal & " for variable set to " & Now, True)
            SetDefaultDate = Now
        Else
            Dim dateSep As String
            dateSep = tmpViewObj.SEQUELconnection.SEQUELconnections.PCDateSep
            ' The date is rebuilt in the PC's order without zero padding. An unlisted order leaves
            ' the result empty, which the IsDate check below replaces with Now.
            Select Case tmpViewObj.SEQUELconnection.SEQUELconnections.PCDateFormat
                Case "*MDY"
                    SetDefaultDate = mm & dateSep & dd & dateSep & yy
                Case "*DMY"
                    SetDefaultDate = dd & dateSep & mm & dateSep & yy
                Case "*YMD"
                    SetDefaultDate = yy & dateSep & mm & dateSep & dd
                Case Else

            End Select
        End If

        ' Two-digit years pivot at 40: 25 becomes 2025 and 85 becomes 1985. PadLeft turns 5 into
        ' "05", giving 2005.
        If yy > 999 Then
            defYY = CInt(yy)
        Else
            If Val(yy) < 40 Then
                defYY = CInt("20" & yy.ToString.PadLeft(2, "0"c))
            Else
                defYY = CInt("19" & yy.ToString.PadLeft(2, "0"c))
            End If
        End If
        ' With mm or dd still 0, this constructor raises, and L3 returns the current time.
        Dim dt As Date = New Date(defYY, mm, dd)
        ' Only picker 0 is updated, whatever prompt the value belongs to.
        dteValue(0).Value = dt
        dteValue(0).Refresh()
        If Not IsDate(SetDefaultDate) Then
            Call VPConnector.DebugPrint("frmPromptVALVAVIA_SetDefaultDate: invalid default date " & SetDefaultDate, True)
            SetDefaultDate = Now
        End If
        Exit Function
L3:
        Call VPConnector.DebugPrint("frmPromptVALVAVIA_SetDefaultDate error: " & Err.Number.ToString & " " & Err.Description, True)
        SetDefaultDate = Now
    End Function
    Public Sub CalcJDate(ByRef yy As Short, ByRef mm As Short, ByRef dd As Short)
        Dim TestDate As Date
        ' Counts from January 1 of the given year. dd is reduced by one because day 1 is January 1
        ' itself. For example, yy 2024 and dd 60 add 59 days, giving February 29, so mm=2 and
        ' dd=29.
        TestDate = CDate("1/1/" & yy)
        dd -= 1
        TestDate = DateAdd(DateInterval.Day, dd, TestDate)
        mm = CShort(DatePart(DateInterval.Month, TestDate))
        dd = CShort(DatePart(DateInterval.Day, TestDate))
    End Sub
    Public Function CalcDays(ByRef dt As DateTimePicker) As String
        Dim yy As Date = CDate("1/1/" & dt.Value.Year)
        ' Ordinal day of the picker's date: February 1 is 31 days after January 1, plus 1, giving
        ' "032".
        Dim ndays As Short = CShort(DateDiff(DateInterval.Day, yy, dt.Value) + 1)
        CalcDays = Strings.Right("000" & ndays, 3)
    End Function
    Private Function OutDateFormat(ByRef ctrl As HSDateTimePicker) As String
        On Error Resume Next

        Dim picker As DateTimePicker = ctrl
        With picker
            ' An unchecked picker returns its raw Value, converted to a string, with no
            ' formatting.
            If ctrl.Checked = False Then
                OutDateFormat = ctrl.Value
            Else
                Dim dd As String = Strings.Right("00" & .Value.Day, 2)
                Dim mm As String = Strings.Right("00" & .Value.Month, 2)
                Dim ccyy As String = Strings.Right("0000" & .Value.Year, 4)
                Dim DteFmt As String = strDteFmt
                ' yyyy must be replaced before yy, or the four-letter token would become two
                ' two-digit years. For example, "dd.MM.yyyy" on 5 March 2024 gives "05.03.2024".
                If InStr(DteFmt, "yyyy") > 0 Then DteFmt = Replace(DteFmt, "yyyy", ccyy)
                If InStr(DteFmt, "yy") > 0 Then DteFmt = Replace(DteFmt, "yy", Strings.Right(ccyy, 2))
                If InStr(DteFmt, "MM") > 0 Then DteFmt = Replace(DteFmt, "MM", mm)
                If InStr(DteFmt, "dd") > 0 Then DteFmt = Replace(DteFmt, "dd", dd)
                ' XXX is filled with the three-digit day of year.
                If InStr(DteFmt, "XXX") > 0 Then DteFmt = Replace(DteFmt, "XXX", CalcDays(picker))
                OutDateFormat = DteFmt
            End If
        End With
    End Function

    Public Function getSpecialVal(ByRef systemName As String, ByRef SpecialVal As String) As String
        ' cm and ck persist between calls. The special-values record is fetched again only when
        ' the cache is empty or systemName differs from the previous call.
        Static cm As String
        Static ck As Object
        On Error Resume Next

        'have we already retrieved this value?
        If cm = Nothing Or ck <> systemName Then
            cm = tmpViewObj.SEQUELconnection.GetSpecialValues()
        End If
        Dim specVal As String = SpecialVal
        ' cm is a fixed-width record. Columns 1-10 hold the job, 11-20 the job user and 21-26 the
        ' job number. Columns 27-32 and 33-38 hold the job and system dates, 39-44 the time, 45-54
        ' the system, 55-64 the user and 65-127 the company name.
        Select Case UCase(Trim(StripQuotes(specVal)))
            Case "*JOB"
                getSpecialVal = Trim(Strings.Left(cm, 10))
            Case "*JOBUSER"
                getSpecialVal = Trim(Mid(cm, 11, 10))
            Case "*JOBNBR"
                getSpecialVal = Trim(Mid(cm, 21, 6))
            Case "*JOBDATE"
                specVal = Trim(Mid(cm, 27, 6))
                ' The six-character dates are converted from the job format into the execution
                ' format.
                getSpecialVal = ConvertJobDateFormat(specVal, tmpViewObj.SEQUELconnection.JobDateFormat, tmpViewObj.ExecDateFmt, "")
            Case "*SYSDATE"
                specVal = Trim(Mid(cm, 33, 6))
                getSpecialVal = ConvertJobDateFormat(specVal, tmpViewObj.SEQUELconnection.JobDateFormat, tmpViewObj.ExecDateFmt, "")
            Case "*SYSTIME"
                getSpecialVal = Trim(Mid(cm, 39, 6))
            Case "*SYSTEM"
                getSpecialVal = Trim(Mid(cm, 45, 10))
            Case "*USER"
                getSpecialVal = Trim(Mid(cm, 55, 10))
            Case "*CMPNAM"
                getSpecialVal = Trim(Mid(cm, 65, 63))
            Case Else
                ' Unrecognised keywords, and ordinary values, are returned unchanged.
                getSpecialVal = SpecialVal
        End Select
        If Trim(getSpecialVal) <> "" Then
            getSpecialVal = Trim(getSpecialVal)
        End If
        ' Remembering the system name here lets the next call decide whether the cached record
        ' still applies.
        ck = systemName
    End Function

    Public Function safeLeft(ByVal Str_Renamed As String, ByVal Length As Integer) As String
        ' Pads with spaces so the result always has exactly Length characters: "ab" with 4 gives
        ' "ab  ".
        safeLeft = Strings.Left(Str_Renamed & Space(Length), Length)
    End Function

    Public Function safeRight(ByVal Str_Renamed As String, ByVal Length As Integer) As String
        ' Clamps the length to the string length, so a short input is returned whole.
        If Len(Str_Renamed) < Length Then Length = Len(Str_Renamed)
        safeRight = Strings.Right(Str_Renamed, Length)
    End Function

    Public Function safeMid(ByVal Str_Renamed As String, ByVal Start As Integer, Optional ByVal Length As Integer = 0) As String
        If Length > 0 Then
            ' Padding past Start+Length guarantees a full-width result: "abc", 2, 4 gives "bc  ".
            safeMid = Mid(Str_Renamed & Space(Start + Length + 1), Start, Length)
        Else
            safeMid = Mid(Str_Renamed & Space(Start + 1), Start)
        End If
    End Function
    Private Sub omitDate(ByRef Index As Short)
        Dim setWidth As Single

        On Error Resume Next
        ' The text box shows *OMIT only when the run-time default says so, and *ALL otherwise.
        Select Case UCase(tmpViewObj.SEQUELvariables.Item(Index).DefaultValueRunTime(False))
            Case "*OMIT"
                txtValue(Index).Text = "*OMIT"
            Case Else
                txtValue(Index).Text = "*ALL"
        End Select
        txtValue(Index).Visible = True
        ' The box is narrowed by the combo height less the frame width, plus the scroll allowance.
        ' Values are converted to twips for the arithmetic, and a negative width is clamped to
        ' zero.
        setWidth = Support.PixelsToTwipsX(txtValue(Index).Width) - (Support.PixelsToTwipsY(cboValue(PromptedVarCnt).Height) - FrameYwidth + ScrollBoxX)
        If 0 > setWidth Then
            setWidth = 0
        End If
        txtValue(Index).Width = Support.TwipsToPixelsX(setWidth)
        ' Centres the box horizontally over the date picker and insets it by FrameYwidth at top
        ' and bottom, so it hides the picker's contents.
        txtValue(Index).Left = Support.TwipsToPixelsX(Support.PixelsToTwipsX(dteValue(Index).Left) + (Support.PixelsToTwipsX(dteValue(Index).Width) - Support.PixelsToTwipsX(txtValue(Index).Width)) / 2)
        txtValue(Index).BorderStyle = BorderStyle.None
        txtValue(Index).Top = Support.TwipsToPixelsY(Support.PixelsToTwipsY(dteValue(Index).Top) + FrameYwidth)
        txtValue(Index).Height = Support.TwipsToPixelsY(Support.PixelsToTwipsY(dteValue(Index).Height) - (FrameYwidth * 2))
    End Sub
    Private Sub dblistObj_RequestComplete(ByRef ReturnCode As RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles dblistObj.RequestComplete
        If ReturnCode = RequestReturnCodes.Normal Then
            dblistDataPath = ReturnData
        Else
            ' "9999" is stored instead of a path when the request does not complete normally.
            dblistDataPath = "9999"
        End If
    End Sub

End Class
