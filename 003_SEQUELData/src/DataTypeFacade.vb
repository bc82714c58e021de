' Converts a date string entered in the job's date format into the format and separator the view's
' table expects, but only for views whose database is *SEQUEL. The method reads both formats from
' the view object and its connection. It splits the input into day, month and year, pads them to a
' common width, and rebuilds them in the target order.
Imports System.String, System.Text.RegularExpressions
Public Class DataTypeFacade

    Public Shared Function SetValidDate(ByVal tmpViewObj As SEQUELobject, ByVal sData As String) As String
        ' These values are filled on every call from the view object that is passed in.
        Dim global_dataTypeDate As Boolean
        Dim table_dateformat As String = ""
        Dim table_dateseparator As String = ""
        Dim view_dateformat As String = ""
        Dim view_dateseparator As String = ""
        Static cRight As String = ""
        Dim Retval As String = ""
        Dim fDateArray() As String
        Dim fYear As String = ""
        Dim fMonth As String = ""
        Dim fDay As String = ""

        ' Views on any other database get the input back unchanged.
        If tmpViewObj.DataBase <> "*SEQUEL" Then Return sData

        If global_dataTypeDate = False Then
            table_dateformat = tmpViewObj.ExecDateFmtA
            table_dateseparator = tmpViewObj.ExecDateSepA
            view_dateformat = tmpViewObj.SEQUELconnection.JobDateFmtA
            view_dateseparator = tmpViewObj.SEQUELconnection.JobDateSepA
            ' *JOB and *FIELD table settings fall back to the job's own format, so such a view
            ' keeps the job's layout.
            If table_dateformat = "*JOB" Or table_dateformat = "*FIELD" Then table_dateformat = view_dateformat
            If (table_dateseparator = "*JOB") Then table_dateseparator = view_dateseparator
            global_dataTypeDate = True
            VPConnector.DebugPrint("DataTypeFacade_SetValidDate: ExecDateFmtA=" & table_dateformat & " SEQUELconnection.JobDateFmtA=" & view_dateformat, True)

        End If

        ' If the input has fewer than three parts, the failed array reads are skipped and those
        ' parts stay empty.
        On Error Resume Next
        sData = Strings.Trim(sData)
        fDateArray = Strings.Split(sData, view_dateseparator, , CompareMethod.Text)
        ' The job format decides which split part is the month, day or year; an unlisted format
        ' leaves all three empty.
        Select Case view_dateformat
            Case "*MDY", "*USA"
                fMonth = fDateArray(0)
                fDay = fDateArray(1)
                fYear = fDateArray(2)
            Case "*DMY", "*EUR"
                fDay = fDateArray(0)
                fMonth = fDateArray(1)
                fYear = fDateArray(2)
            Case "*YMD", "*ISO", "*JIS"
                fYear = fDateArray(0)
                fMonth = fDateArray(1)
                fDay = fDateArray(2)
        End Select

        If Len(fDay) = 1 Then fDay = "0" & fDay
        If Len(fMonth) = 1 Then fMonth = "0" & fMonth
        If Len(fYear) = 1 Then fYear = "0" & fYear

        ' Two-digit years are widened only for four-digit table formats. With job format *MDY and
        ' separator "/", input "12/5/39" gives year "2039" and ISO output "2039-12-05", while
        ' "12/5/85" gives year "1985".
        If Len(fYear) = 2 And (table_dateformat = "*USA" Or table_dateformat = "*EUR" Or table_dateformat = "*ISO" Or table_dateformat = "*JIS") Then
            If Val(fYear) < 40 Then
                fYear = "20" + fYear
            Else
                fYear = "19" + fYear
            End If
        End If

        ' Short formats use the table separator and the last two year digits, while long formats
        ' use fixed separators. Any other table format returns an empty string.
        Select Case table_dateformat
            Case "*MDY"
                Retval = fMonth & table_dateseparator & fDay & table_dateseparator & Right(fYear, 2)
            Case "*USA"
                Retval = fMonth & "/" & fDay & "/" & fYear
            Case "*YMD"
                Retval = Right(fYear, 2) & table_dateseparator & fMonth & table_dateseparator & fDay
            Case "*ISO", "*JIS"
                Retval = fYear & "-" & fMonth & "-" & fDay
            Case "*DMY"
                Retval = fDay & table_dateseparator & fMonth & table_dateseparator & Right(fYear, 2)
            Case "*EUR"
                Retval = fDay & "." & fMonth & "." & fYear
        End Select

        Return Retval
    End Function
End Class
