' Saves a SEQUEL object's results to a file and opens that file with the shell's default program.
' DisplayResultsInAlternateViewer first picks a file type if none is set, derives the extension
' from it and builds a free temporary name when no file name is given. CreateFile then runs the
' object with the PCSave action and polls until tmpObject_RequestComplete clears CreatingTempFile.
' Finally, OpenTempFile launches the file.
Imports SEQUEL.Data
Imports System.IO

Public Class clsDisplayResultsInAlternateViewer

  ''' <summary>
  ''' Assigned at the start of each display so that its RequestComplete event clears
  ''' CreatingTempFile.
  ''' </summary>
  Private WithEvents tmpObject As SEQUELobject
  Private CreatingTempFile As Boolean

  Public Sub DisplayResultsInAlternateViewer(ByVal obj As SEQUELobject)
    ' Date: 03/22/2019

    tmpObject = obj

    ' A VB string compared with Nothing using = is also true for "", so an empty type is filled in
    ' too. Host reports get *PDF; other objects get *XLSX when an .XLSX handler exists, otherwise
    ' *XLS.
    If obj.PCFileTypeStr = Nothing Then
      If obj.ObjectReturnType = SEQUEL.Data.SEQUELobject.ObjectTypeEnum.HostReport Then
        obj.PCFileTypeStr = "*PDF"
      Else
        If CanOpenXLSX() Then
          obj.PCFileTypeStr = "*XLSX"
        Else
          obj.PCFileTypeStr = "*XLS"
        End If
      End If
    End If


    Dim sFileExtension As String = getFileExtension()

    ' If no name has been set generate temporary name
    If obj.PCFileName = "" Then
      ' GetTempPath ends with a separator, so the name is appended directly, as in
      ' temp\SALES.XLSX, then SALES(1).XLSX if that name is taken.
      Dim sTempFileName As String = System.IO.Path.GetTempPath()
      Directory.CreateDirectory(sTempFileName)
      '- Find the temporary file name
      Dim TempFile As String = ""
      Dim Name As String = obj.ObjectName
      ' In repository mode a non-empty repository file name replaces the object name; an empty
      ' result becomes "Untitled".
      If ActiveConnections.Mode = SEQUELconnections.enum_mode.Repository Then
        If obj.RepositoryFileNameNoExt <> String.Empty Then
          Name = obj.RepositoryFileNameNoExt
        End If
      End If
      If Name Is Nothing OrElse Name.Length = 0 Then
        Name = "Untitled"
      End If
      TempFile = sTempFileName & Name & sFileExtension
      Dim FileExists As Boolean = False
      Dim FileCounter As Integer = 0
      While FileExists = False
        If File.Exists(TempFile) Then
          FileCounter += 1
          TempFile = sTempFileName & Name & "(" & FileCounter.ToString & ")" & sFileExtension
        Else
          FileExists = True
        End If
      End While
      ' Only a generated name is stored; a file name the caller already set is used as is.
      obj.PCFileName = TempFile
    End If

    CreateFile()

    Try
      ' A launch error is logged and shown to the user.
      OpenTempFile(obj.PCFileName)
    Catch ex As Exception
      DebugPrint("Error in DisplayResultsInExcel")
      DebugPrint(ex.Message)
      safeMsgBox(ex.Message, MsgBoxStyle.Exclamation, "Display Results", Nothing, Nothing, Enum_msgType.ErrorMsg)
    End Try
  End Sub

  Private Function CanOpenXLSX() As Boolean
    Const SizeVar As Integer = 255
    Dim Ext As String = ".XLSX"
    Dim FileType As String = Space(SizeVar)
    Dim FileTypeLen As Long = Len(FileType)

    ' See if we can open XLSX
    Dim result As UInteger

    Dim FirstInv As UInteger = 0
    Dim SecondInv As UInteger = 2
    Dim ExtString As String = Ext
    Dim VerbString As String = "open"
    Dim outString As String = FileType
    Dim outLen As New UInteger
    outLen = CUInt(FileTypeLen)

    ' True only when the association query for the "open" verb on .XLSX returns 0.
    result = AssocQueryString(FirstInv, SecondInv, ExtString, VerbString, outString, outLen)
    FileTypeLen = outLen

    If result = 0 Then
      Return True
    Else
      Return False
    End If

  End Function

  Private Sub CreateFile()

    CreatingTempFile = True

    ' The action is set to PCSave before Run, so the run writes the file named by PCFileName.
    tmpObject.ObjectAction = SEQUELobject.ObjectActionEnum.PCSave
    tmpObject.Run()

    ' Ends on any return code, so the file may not exist when OpenTempFile runs. That failure is
    ' logged and shown to the user.
    Do While CreatingTempFile
      Sleep(100)
      Application.DoEvents()
    Loop

  End Sub

  Private Sub OpenTempFile(ByVal FileName As String)
    ' Date: 03/22/2019
    Process.Start(New System.Diagnostics.ProcessStartInfo() With {
        .FileName = FileName,
        .UseShellExecute = True
      })
  End Sub

  Private Sub tmpObject_RequestComplete(ByRef ReturnCode As SEQUEL.Data.RequestReturnCodes, ByRef ReturnData As String, ByRef EventTarget As Integer) Handles tmpObject.RequestComplete
    ' Cleared for every return code, which ends the wait in CreateFile.
    CreatingTempFile = False
  End Sub

  Private Function getFileExtension() As String
    ' 03/22/2019 (bug: 5406)
    ' Use Report File Extension when creating temp file
    Select Case tmpObject.PCFileTypeStr
      Case "*DELIMITED"
        Return ".CSV"
      Case "*SDF"
        Return ".SDF"
      Case "*HTML"
        Return ".HTM"
      Case "*XML"
        Return ".XML"
      Case "*XLS"
        Return ".XLS"
      Case "*XLSX"
        Return ".XLSX"
      Case "*WKS"
        Return ".WKS"
      Case "*DBASE"
        Return ".DBF"
      Case "*MERGE"
        Return ".MRG"
      Case "*PDF"
        Return ".PDF"
      Case Else
        Return ".TXT"
    End Select

  End Function

End Class
