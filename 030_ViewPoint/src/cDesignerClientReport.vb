' Builds a Crystal Reports file from a SEQUEL object's client report data and opens it with the
' program the shell has registered for it. OpenReportInCrystal starts from the object's existing
' report definition, and NewReportInCrystal starts from a copy of template.rpt. Both store the
' object in the WithEvents field, set its row limit from the registry and request the data load.
' They then pump messages until dsnObject_RequestComplete clears LoadingClientDataFlag.
' OpenReportInCrystalInner then fills matching formula fields, stamps a link in the report
' comments, saves under a free name, deletes the definition and launches the saved file.
Imports Crystal = CrystalDecisions.CrystalReports.Engine
Imports SEQUEL.Data
Imports System.IO
Imports SEQUEL.TemplateWizard
Imports SEQUEL.WizardFramework
Imports ADODB

Public Class cDesignerClientReport

  ''' <summary>
  ''' Reassigned on every call, before the load request is issued, so that the RequestComplete event
  ''' of the object being loaded reaches the handler below.
  ''' </summary>
  Private WithEvents dsnObject As SEQUELobject
  ''' <summary>
  ''' Set to True before each load request and cleared only by the RequestComplete handler; both
  ''' public methods poll it.
  ''' </summary>
  Private LoadingClientDataFlag As Boolean = False
  ''' <summary>
  ''' Set by the handler and reset only at the start of OpenReportInCrystal, which reads it after
  ''' the wait loop.
  ''' </summary>
  Private LoadClientDataFailed As Boolean = False

  ''' <summary>
  ''' Normal and MissingVariableValue both count as success; any other return code marks the load as
  ''' failed.
  ''' </summary>
  Private Sub dsnObject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles dsnObject.RequestComplete
    DebugPrint("cDesignerClientReport: ascObject_RequestComplete:  [RCode=" & ReturnCode & "] {RData=" & ReturnData & "} (EventTarget=" & EventTarget & ")")
    CursorReset(False)

    Select Case ReturnCode
      Case RequestReturnCodes.Normal
      Case RequestReturnCodes.MissingVariableValue
      Case Else
        LoadClientDataFailed = True
        If Len(ReturnData) > 0 Then
        End If
    End Select

    ' Cleared for every return code, failures included, so the wait loops always end. A failed
    ' load is recorded in LoadClientDataFailed.
    LoadingClientDataFlag = False
  End Sub

  Public Sub OpenReportInCrystal(ByRef tmpObject As SEQUEL.Data.SEQUELobject)

    ' Both flags are set before the request, so a completion raised during the call itself is not
    ' lost.
    LoadingClientDataFlag = True
    LoadClientDataFailed = False

    dsnObject = tmpObject

    ' The row limit is stored on the object before the load request is issued.
    SetMaxRecords(tmpObject)

    dsnObject.LoadClientReportdata(1)

    ' The loop body runs at least once; DoEvents lets the UI and the completion event be processed
    ' while the 100 ms sleeps repeat.
    Do
      Sleep(100)
      Application.DoEvents()
    Loop While LoadingClientDataFlag

    ' After a failed load nothing is fetched or opened, and only a message is shown.
    If LoadClientDataFailed Then
      ShowProcessing(False)
      safeMessageBox("ViewPoint was unable to load the client report data.", MsgBoxStyle.OkOnly, "Client Report", Nothing, Nothing, MessageBoxIcon.Information)
      Exit Sub
    End If

    ' The report definition is fetched only after the data load has succeeded.
    dsnObject.LoadClientReportDef()

    ShowProcessing(False)

    OpenReportInCrystalInner(tmpObject)

  End Sub

  ''' <summary>
  ''' Reads CRMaxRecsToPreview from HKCU under SOFTWARE\SEQUEL ViewPoint\&lt;SystemName&gt;. The
  ''' default "75" is kept when the key or value is absent or the read throws.
  ''' </summary>
  Private Sub SetMaxRecords(ByRef tmpObject As SEQUEL.Data.SEQUELobject)
    ' 06/10/2019
    Dim ServerRegKey As Microsoft.Win32.RegistryKey = Nothing

    Dim MaxRecordsStr As String = "75"

    Try
      ServerRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & tmpObject.SEQUELconnection.SystemName, False)

      If ServerRegKey IsNot Nothing Then
        MaxRecordsStr = ServerRegKey.GetValue("CRMaxRecsToPreview", MaxRecordsStr)
      End If
    Catch ex As Exception
      DebugPrint("Error in SetMaxRecords")
      DebugPrint(ex.Message)
    Finally
      ' The Finally block closes the key whether or not the read succeeded.
      If ServerRegKey IsNot Nothing Then ServerRegKey.Close()
    End Try

    tmpObject.MaxRecords = MaxRecordsStr
  End Sub

  ''' <summary>
  ''' Follows the same steps as OpenReportInCrystalInner, except that it does not repoint the
  ''' database location and does not close the document.
  ''' </summary>
  Private Sub OpenReportInCrystalInnerEmbedded(ByRef tmpObject As SEQUEL.Data.SEQUELobject)
    ' 05/30/2019
    Dim ReportDefFile As String = tmpObject.ReportDefFile
    Dim NewFileName As String = tmpObject.ObjectName
    Dim NewLink As String = ""
    Dim NewLibrary As String = tmpObject.SEQUELconnection.DftRepositoryLib
    Dim NewReport As String = "*CREATE"

    If tmpObject.ReportLibrary IsNot Nothing Then NewLibrary = tmpObject.ReportLibrary
    ' NewReport stays "*CREATE" when the object has no ReportName, and that value skips SaveRecent
    ' below.
    If tmpObject.ReportName IsNot Nothing Then NewReport = tmpObject.ReportName

    DebugPrint("Load rpt file definition into crystal report object")
    Dim rpt As Crystal.ReportDocument = New Crystal.ReportDocument
    rpt.Load(ReportDefFile)

    If NewReport <> "*CREATE" Then
      SaveRecent(tmpObject, 0, False)
    End If

    DebugPrint("Set report ParameterField with variable values")
    ' Each variable is compared with each formula field case-insensitively. A match replaces the
    ' formula text with a quoted literal, and a failure on one field is logged and skipped.
    For Each FoundVariable As SEQUELvariable In tmpObject.SEQUELvariables
      For Each formulaField As Crystal.FormulaFieldDefinition In rpt.DataDefinition.FormulaFields
        Try
          If StrComp(FoundVariable.VariableName, formulaField.Name, CompareMethod.Text) = 0 Then
            ' For *SEQUEL syntax on a database other than *LOCALSYS the value goes in single
            ' quotes with apostrophes doubled, so O'Neil becomes 'O''Neil'. Otherwise it goes in
            ' double quotes with double quotes doubled.
            If tmpObject.Syntax = "*SEQUEL" And tmpObject.DataBase <> "*LOCALSYS" Then
              formulaField.Text = "'" & Replace(FoundVariable.VariableValue, "'", "''") & "'"
            Else
              formulaField.Text = """" & Replace(FoundVariable.VariableValue, """", """""") & """"
            End If
          End If
        Catch pfex As Exception
          DebugPrint("Unable to set Formula Field (" & formulaField.Name & ") value to " & FoundVariable.VariableValue)
        End Try
      Next
    Next

    Dim finalXml As String = ""
    NewLink = tmpObject.ObjectSystem & "/" & tmpObject.ObjectLibrary & "/" & tmpObject.ObjectName

    ' An empty RepositoryFileName gives "SYS/LIB/OBJ|params". Otherwise the five parts are link,
    ' repository name, path, file name and parameters.
    If tmpObject.RepositoryFileName = "" Then
      finalXml = String.Format("{0}|{1}", NewLink, tmpObject.SEQUELvariables.ToParameterString)
    Else
      finalXml = "{0}|{1}|{2}|{3}|{4}"
      finalXml = String.Format(finalXml, NewLink, tmpObject.RepositoryName, tmpObject.RepositoryFilePath,
                                           tmpObject.RepositoryFileName, tmpObject.SEQUELvariables.ToParameterString)
    End If

    Dim reportComments As String = "<*Do Not Remove ({0})*>"
    reportComments = String.Format(reportComments, finalXml)

    rpt.SummaryInfo.ReportComments = reportComments

    ' Searches for a free name beside the definition: OBJ.rpt, then OBJ(1).rpt, OBJ(2).rpt and so
    ' on, until one does not exist.
    Dim NewReportFileName As String = Path.GetDirectoryName(ReportDefFile) & "\" & NewFileName & ".rpt"

    Dim FileExists As Boolean = False
    Dim FileCounter As Integer = 0

    While FileExists = False
      If File.Exists(NewReportFileName) Then
        FileCounter += 1
        NewReportFileName = Path.GetDirectoryName(ReportDefFile) & "\" & NewFileName & "(" & FileCounter.ToString & ")" & ".rpt"
      Else
        FileExists = True
      End If
    End While

    DebugPrint(String.Format("Save modified report to {0}", NewReportFileName))
    rpt.SaveAs(NewReportFileName)

    Try
      ' Any error from the delete is ignored; the saved copy is opened either way.
      File.Delete(ReportDefFile)
    Catch ex As Exception

    End Try

    ' Process.Start opens the .rpt through its shell association; a failure is only logged.
    Try
      DebugPrint("Open report in full Crystal Reports ui")
      '- Open the report in Crystal Reports
      Process.Start(NewReportFileName)
      DebugPrint("Report is open in Crystal Reports")
    Catch ex As Exception
      DebugPrint("Open report in full Crystal Reports ui - FAILED")
      DebugPrint(ex.Message)
    End Try

  End Sub

  Private Sub OpenReportInCrystalInner(ByRef tmpObject As SEQUEL.Data.SEQUELobject)
    ' 05/30/2019
    Dim ReportDefFile As String = tmpObject.ReportDefFile
    Dim ReportDataFile As String = tmpObject.ReportDataFile
    Dim NewFileName As String = tmpObject.ObjectName
    Dim NewLink As String = ""
    Dim NewLibrary As String = tmpObject.SEQUELconnection.DftRepositoryLib
    Dim NewReport As String = "*CREATE"

    If tmpObject.ReportLibrary IsNot Nothing Then NewLibrary = tmpObject.ReportLibrary
    If tmpObject.ReportName IsNot Nothing Then NewReport = tmpObject.ReportName

    DebugPrint("Load rpt file definition into crystal report object")
    Dim rpt As Crystal.ReportDocument = New Crystal.ReportDocument
    ' The definition file is loaded into a new document and is deleted once the modified copy is
    ' saved.
    rpt.Load(ReportDefFile)

    Try
      DebugPrint(String.Format("Set report database location to {0}", ReportDataFile))
      ' Only the first table is pointed at the local data file; on failure the report is still
      ' saved and opened.
      rpt.Database.Tables(0).Location = ReportDataFile
    Catch ex As Exception
      DebugPrint(String.Format("Set report database location to {0} - FAILED", ReportDataFile))
      DebugPrint(ex.Message)
    End Try

    ' SaveRecent runs only for a named report, not for *CREATE.
    If NewReport <> "*CREATE" Then
      SaveRecent(tmpObject, 0, False)
    End If

    DebugPrint("Set report ParameterField with variable values")
    For Each FoundVariable As SEQUELvariable In tmpObject.SEQUELvariables
      For Each formulaField As Crystal.FormulaFieldDefinition In rpt.DataDefinition.FormulaFields
        Try
          If StrComp(FoundVariable.VariableName, formulaField.Name, CompareMethod.Text) = 0 Then
            ' Quoting follows the same rule as in the embedded variant: single quotes for *SEQUEL
            ' on a remote database, otherwise double quotes.
            If tmpObject.Syntax = "*SEQUEL" And tmpObject.DataBase <> "*LOCALSYS" Then
              formulaField.Text = "'" & Replace(FoundVariable.VariableValue, "'", "''") & "'"
            Else
              formulaField.Text = """" & Replace(FoundVariable.VariableValue, """", """""") & """"
            End If
          End If
        Catch pfex As Exception
          DebugPrint("Unable to set Formula Field (" & formulaField.Name & ") value to " & FoundVariable.VariableValue)
        End Try
      Next
    Next

    Dim finalXml As String = ""
    NewLink = tmpObject.ObjectSystem & "/" & tmpObject.ObjectLibrary & "/" & tmpObject.ObjectName

    ' This link text is built the same way as in the embedded variant.
    If tmpObject.RepositoryFileName = "" Then
      finalXml = String.Format("{0}|{1}", NewLink, tmpObject.SEQUELvariables.ToParameterString)
    Else
      finalXml = "{0}|{1}|{2}|{3}|{4}"
      finalXml = String.Format(finalXml, NewLink, tmpObject.RepositoryName, tmpObject.RepositoryFilePath,
                                           tmpObject.RepositoryFileName, tmpObject.SEQUELvariables.ToParameterString)
    End If

    ' The link is wrapped as "<*Do Not Remove (...)*>" in the report's summary comments.
    Dim reportComments As String = "<*Do Not Remove ({0})*>"
    reportComments = String.Format(reportComments, finalXml)

    rpt.SummaryInfo.ReportComments = reportComments

    Dim NewReportFileName As String = Path.GetDirectoryName(ReportDefFile) & "\" & NewFileName & ".rpt"

    Dim FileExists As Boolean = False
    Dim FileCounter As Integer = 0

    While FileExists = False
      If File.Exists(NewReportFileName) Then
        FileCounter += 1
        NewReportFileName = Path.GetDirectoryName(ReportDefFile) & "\" & NewFileName & "(" & FileCounter.ToString & ")" & ".rpt"
      Else
        FileExists = True
      End If
    End While

    DebugPrint(String.Format("Save modified report to {0}", NewReportFileName))
    rpt.SaveAs(NewReportFileName)
    ' The document is closed and disposed before the definition is deleted and the new file is
    ' launched.
    rpt.Close()
    rpt.Dispose()

    Try
      File.Delete(ReportDefFile)
    Catch ex As Exception

    End Try

    Try
      DebugPrint("Open report in full Crystal Reports ui")
      '- Open the report in Crystal Reports
      Process.Start(NewReportFileName)
      DebugPrint("Report is open in Crystal Reports")
    Catch ex As Exception
      DebugPrint("Open report in full Crystal Reports ui - FAILED")
      DebugPrint(ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Runs only when CheckRunTimeVariables returns True. Success is judged by the data file existing
  ''' with a length above zero, not by LoadClientDataFailed.
  ''' </summary>
  Public Sub NewReportInCrystal(ByRef tmpObject As SEQUEL.Data.SEQUELobject)

    If CheckRunTimeVariables(tmpObject) Then
      LoadingClientDataFlag = True

      dsnObject = tmpObject

      SetMaxRecords(tmpObject)

      dsnObject.LoadClientReportdata(1)


      Do
        Sleep(100)
        Application.DoEvents()
      Loop While LoadingClientDataFlag


      Dim dataFile As Boolean = False

      If File.Exists(tmpObject.ReportDataFile) Then

        Dim testFile As New FileInfo(tmpObject.ReportDataFile)

        If testFile.Length > 0 Then
          dataFile = True
        End If

      End If

      If dataFile Then

        ' template.rpt from the application folder overwrites the object's ReportDefFile path, so
        ' the inner method loads the template.
        Dim defFile As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "template.rpt")
        File.Copy(defFile, dsnObject.ReportDefFile, True)

        ShowProcessing(False)

        OpenReportInCrystalInner(tmpObject)

      Else
        ' Shown when the data file is missing or empty.
        safeMessageBox("ViewPoint was unable to create a temporary database file.", MsgBoxStyle.OkOnly, "New Client Report", Nothing, Nothing, MessageBoxIcon.Information)
      End If

    End If

  End Sub


End Class
