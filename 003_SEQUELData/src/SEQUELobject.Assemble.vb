' Builds the records that describe a SEQUEL object to the host and sends them over a keyed
' data-queue connection. The records are runtime attributes, variable settings, SQL text, and
' title with public authority. Each routine forms a key from the object name, padded or cut to 10
' characters, plus a tag: RUNATR, SETVAR, "SQL   " or a key the caller supplies. It calls DQFlush
' on that key, then sends one or more entries with DQSndRcv or DQSndRcvBin. Text payloads go in
' chunks of at most 2000 characters; binary payloads are converted to EBCDIC and copied to fixed
' byte offsets.
Option Strict Off
Option Explicit On

Partial Public Class SEQUELobject
	Inherits System.MarshalByRefObject
	'******************************************************
	'* This class is used as a base class for all classes
	'* that contain SEQUEL objects.  It contains common
	'* properties used by the derived classes
	'******************************************************
	

    Protected Sub AssembleAttr(ByRef sView As String, Optional ByVal bCreateView As Boolean = False)
        
        ' AssembleAttr lays out a blank-padded attribute string and converts it to EBCDIC in a
        ' buffer sized by DQDataLength. It then overlays the object text at fixed offsets and
        ' sends the first iMax bytes under the view name plus RUNATR.
        Dim szRunAttrData As Byte()
        Dim sAttrs As String
        Dim iMax As Short
        Dim sRead As String
        Dim sText As String
        Dim szVarName As Byte() '(50)
        Dim s As Byte()
        
        'Runtime attribute of a JOIN or Ranking Object works
        'entirely differently
        If mvarBaseObjectType = "SQLSCRV" And ObjectType = ObjectTypeEnum.HostReport And bCreateView = False Then
            Exit Sub
        ElseIf mvarBaseObjectType = "SQLSCRVP" And ObjectType = ObjectTypeEnum.ClientTable And bCreateView = False Then
            Exit Sub
        ElseIf ObjectTypeA(-1) = "SQLSCRVP" And bCreateView = False Or ObjectTypeA(-1) = "SQLSCRVP" And ScriptView = True And SEQUELvariables.count > 0 Then
            ' And binds tighter than Or, so this exits for SQLSCRVP when no view is being created,
            ' and also for a SQLSCRVP script view that has variables even when a view is being
            ' created.
            Exit Sub
        End If
        
        ' The base record is 143 bytes; extended text adds 128 bytes, for 271 in total.
        iMax = 143
        If SQConnection.UseExtendedText = True Then iMax = iMax + 128
        
        ReDim szRunAttrData(SQConnection.DQDataLength)
        ReDim szVarName(50)
        ReDim s(128)
        
        ' For example, "MYVIEW" gives the key "MYVIEW    RUNATR".
        sRead = Left(sView & Space(10), 10) & "RUNATR"
        
        SQConnection.DQFlush(sRead)

        ' Mid positions are 1-based and columns left unset stay blank. Columns 69–118 are filled
        ' later with object text at byte offset 68.
        sAttrs = Space(iMax)
        Mid(sAttrs, 1, 8) = ExecOptimizeA
        Mid(sAttrs, 9, 6) = ExecAllowCopyA
        Mid(sAttrs, 15, 4) = "*YES"
        ' Flags are always four characters wide, so "*NO " carries a trailing blank.
        If mvarExecIgnDecErr = True Then
            Mid(sAttrs, 19, 4) = "*YES"
        Else
            Mid(sAttrs, 19, 4) = "*NO "
        End If
        Mid(sAttrs, 23, 5) = ExecUniqueKeyA
        Mid(sAttrs, 28, 8) = ExecJoinTypeA
        Mid(sAttrs, 36, 5) = ExecJoinOrderA
        If mvarCrtJoinCheck = True Then
            Mid(sAttrs, 41, 4) = "*YES"
        Else
            Mid(sAttrs, 41, 4) = "*NO "
        End If
        Mid(sAttrs, 45, 6) = ExecDateFmtA
        Mid(sAttrs, 51, 6) = ExecDateSepA
        Mid(sAttrs, 57, 6) = ExecTimeFmtA
        Mid(sAttrs, 63, 6) = ExecTimeSepA
        Mid(sAttrs, 119, 10) = mvarViewPubAut
        
        'Pad variable count with leading zeros.
        Mid(sAttrs, 129, 5) = Right("0000" & SEQUELvariables.count, 5)
        
        ' Conversion starts at byte 0, so string column n lands in byte n-1.
        SQConnection.ConvertToEBCDICBytes(sAttrs, szRunAttrData, 0)

        sText = ""
        ' The view text is used only when creating a view for types whose name does not start with
        ' SQLSCR; otherwise the object text is used.
        If bCreateView = True And Left(ObjectTypeA(-1), 6) <> "SQLSCR" Then
            sText = mvarViewText
        Else
            sText = ObjectText
        End If
        
        
        ' Converting 50 blanks first makes text shorter than 50 characters end in EBCDIC blanks;
        ' the 50 bytes then fill bytes 68–117.
        Call SQConnection.ConvertToEBCDICBytes(Space(50), szVarName, 0)
        Call SQConnection.ConvertToEBCDICBytes(Left(sText, 50), szVarName, 0)
        VPConnector.CopyMemory(szRunAttrData(68), szVarName(0), 50)
        

        ' Up to 128 characters of text go in bytes 133–260, directly after the 5-digit variable
        ' count.
        If SQConnection.UseExtendedText = True Then
            Call SQConnection.ConvertToEBCDICBytes(Space(128), s, 0)
            Call SQConnection.ConvertToEBCDICBytes(sText, s, 0)
            VPConnector.CopyMemory(szRunAttrData(133), s(0), 128)
        End If
        
        SQConnection.DQSndRcvBin("S", sRead, szRunAttrData, iMax, False)

    End Sub

    ''' <summary>
    ''' For each variable, builds a text entry of name, length and value, then sends all entries
    ''' joined together in 2000-character chunks under the object name plus SETVAR. Returns before
    ''' flushing when there are no variables.
    ''' </summary>
    Protected Sub AssembleSetVar(ByRef sObjName As String)

        Dim vVar As SEQUELvariable
        Dim sSETVAR As String
        Dim sTemp As String

        Dim sData As String
        Dim cmd2Exec As String

        Dim sString As String
        Dim sSST As String
        Dim iLength_Renamed As Short
        Dim iMax As Short

        Dim sData1() As String

        Dim bLDA As Boolean
        Dim iStart As Short
        Dim uBuff() As Byte
        
        If mvarSEQUELvariables.count = 0 Then Exit Sub
        sSETVAR = Left(sObjName & Space(10), 10) & "SETVAR"

        SQConnection.DQFlush(sSETVAR)

        For Each vVar In mvarSEQUELvariables
            sString = vVar.VariableValue
            ' An empty value falls back to the variable's runtime default.
            If Len(sString) = 0 Then sString = vVar.DefaultValueRunTime(False)
            
            ' Quoted-string values other than *ALL, *OMIT or a special value have their quotes
            ' stripped and are rewrapped in goodQ.
            If vVar.VariableType = SEQUELvariable.ValidVariableTypes.Qstring And sString <> "" Then
                If UCase(sString) <> "*ALL" And UCase(sString) <> "*OMIT" Then
                    If vVar.isSpecialValue(UCase(sString)) = False Then
                        sString = goodQ & StripQuotes(sString) & goodQ
                        If Me.Syntax = "*SERVER" Then
                            Try
                                ' Substring throws for values shorter than two characters; the
                                ' catch leaves such values unchanged.
                                If (sString.Substring(1, sString.Length - 2)).Contains("'") Then
                                    VPConnector.DebugPrint("SEQUELobject_AssembleSetVar: Adding additional single qoutes when string containing apostrophe: " & sString, True)
                                    ' Every apostrophe inside the enclosing quotes is doubled,
                                    ' e.g. 'O'Brien' becomes 'O''Brien'.
                                    sString = sString.Substring(0, 1) & sString.Substring(1, sString.Length - 2).Replace("'", "''") & sString.Substring(sString.Length - 1)
                                End If
                            Catch ex As Exception
                                'nop
                            End Try
                        End If
                    End If
                End If

            ElseIf vVar.VariableType = SEQUELvariable.ValidVariableTypes.Expr And sString <> "" Then
                ' Each comma-separated item with an apostrophe between its first and last
                ' characters has those inner apostrophes doubled; for example, 'A','O'B' becomes
                ' 'A','O''B'. Only changed items are replaced, so unchanged items keep their
                ' surrounding spaces.
                If UCase(sString) <> "*ALL" And UCase(sString) <> "*OMIT" And Me.Syntax = "*SERVER" Then
                    Dim values() As String = sString.Split(","c)
                    Dim index As Integer = 0
                    For Each v As String In values
                        v = v.Trim()
                        Try
                            If (v.Substring(1, v.Length - 2)).Contains("'") Then
                                values(index) = v.Substring(0, 1) & v.Substring(1, v.Length - 2).Replace("'", "''") & v.Substring(v.Length - 1)
                            End If
                        Catch ex As Exception
                            'nop
                        End Try
                        index = index + 1
                    Next
                    sString = String.Join(",", values)
                End If
            End If
            
            ' The scan starts at Len-1 and stops at the first zero byte at index Len or later, so
            ' iMax becomes the converted byte length.
            ReDim uBuff(2000)
            Call SQConnection.ConvertToEBCDICBytes(sString, uBuff, 0)
            iMax = Len(sString) - 1
            Do
                iMax = iMax + 1
            Loop Until uBuff(iMax) = 0
            
            '.  V - L - N - V - L - K - data...
            '.  |<--LL -->|<--LL -->|

            'c15 - OLLVLLtest'
            'c19 - OLLVLLtest     02OK'
            sTemp = Left(Ucase400(vVar.VariableName) & Space(10), 11)
            ' An empty value is sent as a single blank with length 1.
            If sString = "" And iMax = 0 Then
                sString = " "
                iMax = 1
            End If
            ' For example, TEST with value 'AB' gives "TEST       004'AB'": the name padded to 11
            ' characters, the length as three digits, then the value.
            sTemp = sTemp & Right("00" & iMax, 3)
            sTemp = sTemp & sString
            sData = sData & sTemp
            
            ' Only an integrity rule of the form SST(*LDA,start,length), with exactly three parts,
            ' writes the value into the local data area. For example, SST(*LDA,1,10) runs
            ' CHGDTAARA DTAARA(*LDA (1 10)) VALUE('…') with apostrophes doubled.
            iLength_Renamed = InStr(1, vVar.IntegrityRule, "SST(", CompareMethod.Text)
            If iLength_Renamed > 0 Then
                iMax = InStr(iLength_Renamed, vVar.IntegrityRule, ")", CompareMethod.Text)
                sSST = Trim(Mid(vVar.IntegrityRule, iLength_Renamed + 4, iMax - iLength_Renamed - 4))
                sData1 = Split(sSST, ",", -1, CompareMethod.Text)
                If UBound(sData1) = 2 And sData1(0) = "*LDA" Then
                    cmd2Exec = String.Format("CHGDTAARA DTAARA(*LDA ({0} {1})) VALUE('{2}')", sData1(1), sData1(2), Replace(sString, "'", "''"))
                    RunCommand(cmd2Exec)
                End If
            End If

        Next
        
        ' For example, 4500 characters go as chunks 1–2000, 2001–4000 and 4001–4500; at iStart
        ' 4001 the remaining 499 is under 2000, so iMax becomes 500.
        iLength_Renamed = Len(sData)
        iMax = 2000
        For iStart = 1 To iLength_Renamed Step 2000
            If iLength_Renamed - iStart < 2000 Then iMax = iLength_Renamed - iStart + 1
            sTemp = Mid(sData, iStart, iMax)
            SQConnection.DQSndRcv("S", sSETVAR, sTemp, False)
        Next iStart


    End Sub


    ''' <summary>
    ''' Sends strInput when it is non-empty, otherwise sqlStmt. Tabs are replaced first, lines are
    ''' merged when MERGED is set, and the text goes in 2000-character chunks under the view name
    ''' plus "SQL   ".
    ''' </summary>
    Protected Sub AssembleSQL(ByRef sView As String, ByRef MERGED As Boolean, Optional ByRef strInput As String = "")
        Dim sData As String
        Dim sTemp As String

        Dim iStart As Short
        Dim iLength_Renamed As Short
        Dim iMax As Short

        Dim sString As String

        If lenb(strInput) > 0 Then
            sString = strInput
        Else
            sString = sqlStmt
        End If
        '  In order for QSQPRCED to return the F17=Original SQL
        ' function, the statement must be on one line for not
        ' more than 2000 characters.
        '  But, first change any tabs to spaces.
        '  If we merge the lines, trailing and leading spaces
        ' are removed but at least one space is placed between
        ' merged lines.
        '  This could cause problems when trying to pass
        ' LIKE '%STRING %' to the server and would screw up the
        ' logic here using Instr and Trim to remove all
        ' comments.
        sString = ReplaceTab(sString)

        If MERGED = True Then
            sString = MergeString(sString, True, False)
        End If
        ' The tag is padded to six characters to match RUNATR and SETVAR.
        sData = Left(sView & Space(10), 10) & "SQL   "
        SQConnection.DQFlush(sData)

        iLength_Renamed = Len(sString)
        iMax = 2000
        For iStart = 1 To iLength_Renamed Step 2000
            If iLength_Renamed - iStart < 2000 Then iMax = CShort(iLength_Renamed - iStart) + 1
            sTemp = Mid(sString, iStart, iMax)
            SQConnection.DQSndRcv("S", sData, sTemp, False)
        Next iStart
    End Sub

    ''' <summary>
    ''' Builds a 60-byte record with the object text in bytes 0–49 and the public authority in bytes
    ''' 50–59. It is sent under the table name, padded to 10 characters, followed by sKeyVal.
    ''' </summary>
    Private Sub AssembleTblDS(ByVal sTable As String, ByVal sKeyVal As String)

        Dim sTitle As String
        Dim sString As String
        Dim szTitleDS As Byte()

        ReDim szTitleDS(60)
        Dim szData As Byte()
        Dim lngReturnLength As Long

        ReDim szData(50)

        sTitle = Left(sTable & Space(10), 10) & sKeyVal
        SQConnection.DQFlush(sTitle)

        '  Assemble the Title and Description information
        Call SQConnection.ConvertToEBCDICBytes(sString, szTitleDS, 0)

        ' Blanks are converted first so short values end in EBCDIC blanks; only the first 50
        ' bytes, and later the first 10, are copied.
        Call SQConnection.ConvertToEBCDICBytes(Space(50), szData, 0)
        Call SQConnection.ConvertToEBCDICBytes(mvarObjectText, szData, 0)
        VPConnector.CopyMemory(szTitleDS(0), szData(0), 50)
        
        Call SQConnection.ConvertToEBCDICBytes(Space(10), szData, 0)
        Call SQConnection.ConvertToEBCDICBytes(mvarViewPubAut, szData, 0)
        VPConnector.CopyMemory(szTitleDS(50), szData(0), 10)
        
        '  Now send the full length
        lngReturnLength = 60

        ' All 60 bytes are sent.
        SQConnection.DQSndRcvBin("S", sTitle, szTitleDS, lngReturnLength, False)

    End Sub
End Class
