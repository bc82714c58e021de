#Region "Imports Statements"

Imports System.Reflection
Imports System.Math
Imports SEQUELParserInterop
Imports IBM.Data.DB2.iSeries
Imports SEQUEL.Common.Utilities
Imports Microsoft.VisualBasic.Compatibility.VB6

#End Region

Partial Friend Class clsFormatSequel
	Implements IFormatSql


	'=========================================================
	' validate a single valued function with the special tree structure for
	' specially treated functions
	'=========================================================
	Private Function validateFunction_Spec(ByVal curnode As Integer, ByRef reqType As expType) As expType
		Dim funcType As String
		Dim funcNode As Integer
		Dim functionDetail() As Object
		Dim resultType As expType
		Dim errorNode As Integer
		Dim requiredDataType As expType
		Dim paramType As expType
		Dim paramTypeSet As expType
		Dim literalType As expType
		Dim lastError As String
		Dim paramRequired As Boolean
		Dim scale, errNumNodes As Short
		Dim rowNum, numRows As Short
		Dim colNum As Short
		Dim entryIx As Short
		Dim scalarRes As Object
		Dim functionParts As Object
		Dim entries() As String = New String(6) {}
		Dim rows() As Object
		Dim cols As Object

		errNumNodes = parser.GetNumChildren(curnode) - 1
		funcNode = parser.GetChild(curnode, 0)
		funcType = parser.GetValue(funcNode)
		' Size of the message list on entry, so each candidate row of parameter definitions starts
		' from the same messages.
		Dim expMsgUpper As Short = UBound(expMsg)

		If ReportCalculation Then
            ' Only these functions may appear in a report calculation. Any other name is rejected
            ' before its definition is looked up.
            Select Case LCase(funcType)
                Case "cat", "abs", "least", "greatest", "digits", "substr", "sst", "upper", "land", "lor", "lnot", "lxor", "days", "year", "month", "day", "date", "time", "timestamp", "sum", "min", "max", "char"

                Case Else
                    addErrMsg(funcNode, funcType & " is not a valid report function.")
                    validateFunction_Spec = expType.expinvalid

                    Exit Function

            End Select
        End If

		If StrComp(funcType, "WDATA", CompareMethod.Text) = 0 Then
			'  This is a hack to allow the WDATA function to be formatted.

			If funcNode < 10 Then
				' Fixed definition used in place of the connection lookup. It has one PARM
				' parameter, repeatable in groups of 1.
				scalarRes = New Object() {"WDATA;PARM;9999,9999;N;;;" & vbTab & "EXPRESSION;any;00000;N;1;;"}
			Else
				addErrMsg(funcNode, "WDATA function must be the outermost function of an expression.")
				validateFunction_Spec = expType.expinvalid

				Exit Function
			End If
		ElseIf StrComp(funcType, "CHAR", CompareMethod.Text) = 0 And ReportCalculation Then
            '  This is a hack to allow the CHAR function to be formatted for reports.
            scalarRes = New Object() {"CHAR;CHARACTER;00010;N;;;" & vbTab & "EXPRESSION;DATE;00010;N;;;" & vbTab & _
                "FORMAT;SPECIAL VALUE;00003;Y;;USA,ISO,EUR,JIS,SAA,MDY,YMD,DMY,JUL,JL1,JOB" & ";"}
        Else
            scalarRes = mvarSequelConnection.GetFunctionParms(funcType)
        End If

        ' An empty first entry means the connection knows no function by this name.
        If UpgradeSupport.lenb(scalarRes(0)) = 0 Then
            ' Function is unknown.
            addErrMsg(funcNode, "Function " & funcType & " not defined.")
            resultType = expType.expinvalid

        Else

            ' Layout is functionDetail(row)(position)(field). Position 0 describes the function
            ' itself and field 1 holds its return type. Positions from 1 hold its parameters.
            functionDetail = New Object(UBound(scalarRes)) {}

            ' Extract parameter control information.
            For rowNum = 0 To UBound(scalarRes)
                functionParts = Split(scalarRes(rowNum), vbTab)
                rows = New Object(UBound(functionParts)) {}

                For colNum = 0 To UBound(functionParts)
                    cols = Split(functionParts(colNum), ";")

                    entries(0) = cols(0)
                    ' The type name is stored as the number of its expType value, so later
                    ' comparisons with expType work.
                    entries(1) = CStr(cvtToExpType(CStr(cols(1))))
                    entries(2) = cols(2)
                    entries(3) = cols(3)
                    ' Val turns an empty repeat count into "0", so functions without repeating
                    ' parameters read as scale 0.
                    entries(4) = CStr(Val(cols(4)))
                    entries(5) = cols(5)
                    entries(6) = cols(6)

                    rows(colNum) = CopyArray(entries)
                Next
                functionDetail(rowNum) = CopyArray(rows)
            Next

            '  The WDATA function allows multiple parameters 
            '  of types PARM or EXPRESSION.
            For rowNum = 0 To UBound(functionDetail)
                ' Drops the messages added while trying a previous row before this row is tried.
                ReDim Preserve expMsg(expMsgUpper)
                curnode = funcNode
                ' Determine the number of parameters needed by the function.
                numRows = UBound(functionDetail(rowNum))

                ' The last parameter's field 4 gives how many trailing parameters form a
                ' repeatable group.
                scale = Val((functionDetail(rowNum)(numRows)(4)))
                If scale > 1 Then
                    'There are optional entries.
                    'Add nulls at the end to make the optional entries show up in the
                    'list for the user to select and fill in.
                    For colNum = 2 To scale
                        ' Marks every group entry after the first as "N". With numRows 5 and scale
                        ' 3, entries 4 and 5 are marked.
                        functionDetail(rowNum)(numRows - scale + colNum)(3) = "N"
                    Next
                End If

                ' errNumNodes counts the supplied parameters, because the function name is the
                ' first child.
                If errNumNodes > numRows Then
                    '  DUMMY nodes allow an almost unlimited number of parameters
                    '  in the Query Syntax if we are expanding duplicate parameters.
                    If scale > 0 Then
                        '  There is at least one optional parameter.
                        rows = functionDetail(rowNum)
                        ' Appends copies of the trailing group until the supplied count is
                        ' covered. With numRows 3, scale 2 and 6 supplied, entries 4..7 copy
                        ' entries 2,3,2,3, and numRows becomes 7.
                        For entryIx = numRows To errNumNodes Step scale
                            'add nulls at the end to make the optional entries show up.
                            For colNum = 1 To scale
                                ReDim Preserve rows(entryIx + colNum)
                                rows(entryIx + colNum) = rows(numRows - scale + colNum)
                                If colNum = 1 Then
                                    'mark the first parameter required
                                    rows(entryIx + colNum)(3) = "Y"
                                End If
                            Next
                        Next
                        numRows = UBound(rows)
                        functionDetail(rowNum) = CopyArray(rows)
                    End If

                End If

                ' Checked again after expansion, since a group may still not reach the supplied
                ' count, and scale 0 allows no expansion.
                If errNumNodes > numRows Then
                    lastError = "Too many parameters supplied for this function."
                    errorNode = funcNode

                    ' Too many parameters for this function.
                Else

                    'UPGRADE_WARNING: Upper bound of functionDetail has changed between initialization and use. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htmlkeyword="0CCF3D6C-3F71-476C-BD5D-9EC72E4E5CB3"'
                    If numRows = 0 Then
                        paramRequired = True
                        paramTypeSet = functionDetail(rowNum)(0)(1)
                    End If
                    For colNum = 1 To numRows
                        ' Get the next node which should be the parameter.
                        curnode = parser.GetNextSibling(curnode)
                        If curnode = 0 Then
                            ' "N" in field 3 makes a missing parameter an error. Any other flag
                            ' means the rest are optional and the row is accepted.
                            If functionDetail(rowNum)(colNum)(3) = "N" Then
                                errorNode = funcNode
                                lastError = "Missing required parameter."
                                Exit For
                            End If

                            'Nothing left to do the rest were optional.
                            paramRequired = True
                            paramTypeSet = functionDetail(rowNum)(0)(1)


                            Exit For

                        End If

                        ' XLATE is accepted once a second parameter is present, without validating
                        ' the second or any later one.
                        If colNum = 2 Then
                            If StrComp(funcType, "XLATE", CompareMethod.Text) = 0 Then
                                'optionally no more parms then the second, and optionally none.
                                paramRequired = True
                                paramTypeSet = functionDetail(rowNum)(0)(1)
                                Exit For
                            End If
                        End If

                        requiredDataType = functionDetail(rowNum)(colNum)(1)
                        ' Special values are matched as text against the comma list in field 5 and
                        ' are not validated as expressions.
                        If requiredDataType = expType.expspecialvalue Then
                            If inList(parser.GetValue(curnode), functionDetail(rowNum)(colNum)(5)) Then

                            Else
                                errorNode = curnode
                                lastError = "This parameter must match one of the items in " & _
                                "this list of special values " & vbCrLf & functionDetail(rowNum)(colNum)(5)
                                errorNode = curnode
                                paramType = expType.expinvalid

                                Exit For

                            End If
                        Else
                            paramType = validatescalar_exp(curnode, requiredDataType, "", lastError, False)
                        End If

                        If paramType = expType.expinvalid Then
                            errorNode = curnode
                            resultType = expType.expinvalid

                            Exit For
                        End If

                        ' The first parameter's type is kept, because a PARM return type takes it
                        ' on.
                        If colNum = 1 Then
                            literalType = convertLiterals(paramType)
                        End If

                        If colNum = numRows Then
                            paramRequired = True
                            paramTypeSet = functionDetail(rowNum)(0)(1)
                            Exit For

                        End If
                    Next colNum
                End If

                ' Completed the expansion of the parameter(s).
                If paramRequired Then Exit For
            Next rowNum

            ' paramRequired is set only when a row was fully accepted. Otherwise the error from
            ' the last row tried is reported.
            If paramRequired Then

                ' Match up the return type with what is expected for this
                ' function.
                If Not typeCheck(reqType, paramTypeSet, lastError) And paramTypeSet <> expType.expparm Then
                    addErrMsg(parser.GetParent(funcNode), "This term " & lastError)
                    resultType = expType.expinvalid
                Else
                    If paramTypeSet = expType.expparm Then paramTypeSet = literalType
                    resultType = paramTypeSet
                End If
            Else
                ' Too many parameters.
                addErrMsg(errorNode, lastError)
                resultType = expType.expinvalid
            End If
        End If

        Return resultType
    End Function

	'=========================================================
	' VALIDATE SET FUNCTION SPECIFICATION
	' Description: validate a set function specification
	'  Assume: the syntax is correct for the function
	'=========================================================
	Private Function validateSet_fct_spec(ByVal curnode As Integer, ByRef reqType As expType) As expType
		Dim s As String
		Dim childnode As Integer
		Dim failingTerm As String
		Dim fieldValue As String
		Dim paramType As expType, resultType As expType

		curnode = parser.GetChild(curnode, 0)
		' COUNT(*) has no argument to check and always yields a real value outside reports.
		If StrComp(parser.GetLabel(curnode), "count_all_fct", CompareMethod.Text) = 0 Then

			If ReportCalculation Then
				addErrMsg(curnode, "The aggregate function COUNT is not valid in a report calculation.")
				validateSet_fct_spec = expType.expinvalid
			Else
				validateSet_fct_spec = expType.expreal
			End If
		Else
			If ReportCalculation Then

				'Check which type of function.
				childnode = parser.GetChild(curnode, 0)
				fieldValue = parser.GetValue(childnode)
				' In a report only SUM, MIN and MAX pass. The same children are walked again below
				' for type checking.
				Select Case LCase(fieldValue)
					Case "sum", "min", "max"
					Case Else
						addErrMsg(childnode, "The aggregate function " & fieldValue & " is not valid in a report calculation.")
						validateSet_fct_spec = expType.expinvalid
						Exit Function
				End Select
			End If

			childnode = parser.GetChild(curnode, 0)
			While childnode > 0
				s = parser.GetLabel(childnode)
				Select Case s
					Case "set_fct_type"
						s = UCase(parser.GetValue(childnode))
						fieldValue = s
						Select Case s
							' These start as unknown so typeCheck accepts any argument type and
							' the result takes the argument's type. Other set functions require a
							' value that passes as real.
							Case "MAX", "MIN", "COUNT"
								resultType = expType.expunknown

							Case Else
								resultType = expType.expreal
						End Select
					Case "set_quantifier"
					Case "scalar_exp"
                        ' we hit the argument of the function
                        ' don't supply reqtype for agg functions (can't be simple elem values)
                        paramType = validatescalar_exp(childnode, expType.expunknown, "", "", False)

                        If paramType = expType.expinvalid Then
                            validateSet_fct_spec = expType.expinvalid
                            Exit Function
                        Else
                            'must be numeric or datetime, not character, etc
                            If typeCheck(resultType, paramType, failingTerm) Then
                                resultType = paramType
                            Else
                                addErrMsg(childnode, "This value " & failingTerm)
                                validateSet_fct_spec = expType.expinvalid
                                Exit Function
                            End If
                        End If

                    Case Else
                        ' do nothing
                End Select
                childnode = parser.GetNextSibling(childnode)
            End While
            If fieldValue = "COUNT" Then resultType = expType.expreal
            validateSet_fct_spec = resultType
        End If
    End Function

	Private Function inList(ByVal Str_Renamed As String, ByVal lst As String) As Boolean
		Dim ix As Short
		Dim listItems As Object

		listItems = Split(lst, ",")
		For ix = 0 To modCommon.safeUbound(listItems) - 1

			' Comparison ignores case. The function returns False when nothing matches.
			If StrComp(Str_Renamed, listItems(ix), CompareMethod.Text) = 0 Then
				inList = True
				Exit Function
			End If
		Next
	End Function
End Class
