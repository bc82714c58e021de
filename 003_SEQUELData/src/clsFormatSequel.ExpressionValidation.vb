' Type-checks arithmetic expressions in the parse tree held by parser, and returns an expType
' pseudo type for each, or expinvalid. Control passes downward from a scalar_exp through its term,
' factor and expfact nodes. validatescalar_exp joins terms with term_op operators and applies
' date, time and timestamp arithmetic rules. validateTerm handles multiplicative and concatenation
' operators, validateFactor handles exponent operators, and validateExpFact classifies literals,
' columns, special registers, nested expressions and labeled durations. Problems are reported
' through addErrMsg against a parse node, and compatibility is decided by typeCheck. reqType is
' passed ByRef at most levels, so a lower level can narrow the type its caller sees.
Option Strict Off
Option Explicit On

Imports SEQUEL.Common.Utilities

Partial Friend Class clsFormatSequel
	Implements IFormatSql
	
	'****************************************************************
	'*
	'*    Name: validatescalar_exp
	'*
	'* Routine: Determines if a scalar_exp is a valid Sequel scalar_exp
	'*          and returns its pseudo type. If the scalar_exp is invalid,
	'*          validatescalar_exp returns expinvalid.
	'*
	'*
	'* Inputs:
	'*
	'*        curnode:      The root node of the scalar_exp
	'*
	'* Outputs:
	'*
	'*        reqtype:      The required type of the scalar_exp
	'*
	'*        fldref:       The fieldname that we encountered.
	'*
	'*        errmsg:       The error message
	'*
	'*        isFldRef:    Is the scalar_exp a single column_ref?
	'*
	'* Called by:
	'*
	'*       validateOverColumn
	'*       validateHaving_Pred
	'*       validateSearch_Condition
	'*       validatecolumn_ref_list
	'*       validateupdate_source
	'*       validateinsert_value
	'*       validateselect_sublist
	'****************************************************************
	
	Private Function validatescalar_exp(ByVal curnode As Integer, ByRef reqType As expType, Optional ByRef fldRef As String = "", Optional ByRef errMsg As String = "", Optional ByRef isFldRef As Boolean = False) As expType
		'DECLARATIONS*************************************************
		'
		
		Dim expressionType As expType
		Dim childType As expType
		Dim minusFound As Boolean
		' intMaxType holds the largest expType value seen among the terms, so the result depends
		' on the declared order of the enum.
		Dim intMaxType As expType
		' intBaseType tracks the kind of arithmetic under way: numeric (expdouble), a date, time
		' or timestamp base, or a duration. The code treats expUnknown as meaning no operand has
		' been classified yet.
		Dim intBaseType As expType
		' isBaseTypeSet is True while a date, time or timestamp base value is pending. Subtracting
		' a second base of the same kind turns the pair into a duration and clears it.
		Dim isBaseTypeSet As Boolean
		Dim startNode As Integer
		Dim fixErrMsg As String
		Dim strFixType As String
		
		'
		'*************************************************************
		
		isFldRef = False
		
		' The root is kept so that the full validation below can restart from it, and so that a
		' missing-base error can be attached to the whole expression.
		startNode = curnode
		
		
		' Fast path: when the expression is exactly one chain
		' scalar_exp→term→factor→expfact→column_ref, the column's own type is returned and
		' isFldRef is set. Callers can then tell that a bare column was written.
		If parser.GetNumChildren(curnode) = 1 Then
			curnode = parser.GetChild(curnode, 0)
			If parser.GetLabel(curnode) = "term" Then
				If parser.GetNumChildren(curnode) = 1 Then
					curnode = parser.GetChild(curnode, 0)
					If parser.GetLabel(curnode) = "factor" Then
						If parser.GetNumChildren(curnode) = 1 Then
							curnode = parser.GetChild(curnode, 0)
							If parser.GetLabel(curnode) = "expfact" Then
								If parser.GetNumChildren(curnode) = 1 Then
									curnode = parser.GetChild(curnode, 0)
									If parser.GetLabel(curnode) = "column_ref" Then
										fldRef = parser.GetValue(curnode)
										expressionType = getFldType(fldRef)
										isFldRef = True
										' The caller's reqType is checked here, but no addErrMsg
										' is issued. The typeCheck message goes back only through
										' errMsg, for the caller to report.
										If Not typeCheck(reqType, expressionType, errMsg) Then
											validatescalar_exp = expType.expinvalid
											Exit Function
										Else
											validatescalar_exp = expressionType
											Exit Function
										End If
									ElseIf parser.GetLabel(curnode) = "scalar_exp" And parser.GetNextSibling(curnode) = 0 Then
										' A parenthesized subexpression with no labeled-duration
										' sibling is searched for a bare column. Only the ByRef
										' fldRef and isFldRef outputs survive, because the return
										' value is assigned again by the code below.
										validatescalar_exp = validatescalar_exp(curnode, expType.expUnknown, fldRef, , isFldRef)
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		
		curnode = startNode
		curnode = parser.GetChild(curnode, 0)
		
		
		
		If (parser.GetNumChildren(startNode) = 1) Then
			' With a single term there is no additive operator, so the term's type is the result.
			' reqType is passed on so the term can check and narrow it.
			expressionType = validateTerm(curnode, reqType)
			If (expressionType = expType.expdateduration) Or (expressionType = expType.exptimeduration) Or (expressionType = expType.exptimestampduration) Then
				validatescalar_exp = expressionType
			Else
				validatescalar_exp = expressionType
			End If
		Else
			' Children alternate term and term_op. Each term_op sets minusFound before the next
			' term is seen, so minusFound always describes the operator in front of the current
			' term.
			Do While curnode > 0
				Select Case parser.GetLabel(curnode)
					Case "term"
						' Each term is validated with no required type, and the cases below see
						' the result of convertLiterals.
						childType = validateTerm(curnode, expType.expUnknown)
						childType = convertLiterals(childType)
						Select Case childType
							Case expType.expsmallint, expType.expinteger, expType.expbigint, expType.expnumeric, expType.expdecimal, expType.expreal, expType.expdouble, expType.exprowid
								
								' Numeric operands make numeric arithmetic the base when nothing
								' is set yet. They are accepted beside durations and date, time or
								' timestamp bases without changing the base.
								Select Case intBaseType
									Case expType.expUnknown
										intBaseType = expType.expdouble
										isBaseTypeSet = True
									Case expType.expdouble, expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
										'Do nothing
									Case expType.expdate, expType.exptime, expType.exptimestamp
										'OK
									Case Else
										strFixType = "type"
										Exit Do
								End Select
							' Trace of DATE1 - DATE2: the first date sets base date and
							' isBaseTypeSet. The minus then sets minusFound, and the second date
							' turns the base into expdateduration with the flag cleared, so the
							' result is a date duration. With + instead, the second date gives
							' "base", which reports "cannot perform this operation on 2 date data
							' types".
							Case expType.expdateduration, expType.expdate
								
								
								Select Case intBaseType
									Case expType.expUnknown
										intBaseType = childType
										If (childType = expType.expdate) Then
											isBaseTypeSet = True
										End If
									Case expType.expdate, expType.exptimestamp
										' A date duration added to a date or timestamp base
										' matches neither test, so the base is left unchanged; for
										' example, date + 3 DAYS stays a date.
										If childType = expType.expdate Or childType = expType.exptimestamp Then
											If Not isBaseTypeSet Then
												isBaseTypeSet = True
											Else
												If minusFound Then
													If intBaseType = expType.expdate Then
														intBaseType = expType.expdateduration
													Else
														intBaseType = expType.exptimestampduration
													End If
													isBaseTypeSet = False
												Else
													strFixType = "base"
													Exit Do
												End If
											End If
										End If
									' A numeric or duration base followed by a date becomes a date
									' base, as in 3 DAYS + DATE1. A second date duration gives
									' "base", and a date after a minus gives "nobase", as in 3
									' DAYS - DATE1.
									Case expType.expdouble, expType.expdateduration
										If childType = expType.expdateduration Then
											strFixType = "base"
											Exit Do
										ElseIf childType = expType.expdate And minusFound Then
											strFixType = "nobase"
											Exit Do
										Else
											intBaseType = expType.expdate
											isBaseTypeSet = True
										End If
									Case Else
										strFixType = "type"
										Exit Do
								End Select
							' Mirrors the date rules for time values. For example, TIME1 - TIME2
							' yields exptimeduration, and 2 HOURS + TIME1 yields a time.
							Case expType.exptimeduration, expType.exptime

								Select Case intBaseType
									Case expType.expUnknown
										intBaseType = childType
										If (childType = expType.exptime) Then
											isBaseTypeSet = True
										End If
									Case expType.exptime, expType.exptimestamp
										If childType = expType.exptime Or childType = expType.exptimestamp Then
											If Not isBaseTypeSet Then
												isBaseTypeSet = True
											Else
												If minusFound Then
													If intBaseType = expType.exptime Then
														intBaseType = expType.exptimeduration
													Else
														intBaseType = expType.exptimestampduration
													End If
													isBaseTypeSet = False
												Else
													strFixType = "base"
													Exit Do
												End If
											End If
										End If
									Case expType.expdouble, expType.exptimeduration
										If childType = expType.exptimeduration Then
											strFixType = "base"
											Exit Do
										ElseIf childType = expType.exptime And minusFound Then
											strFixType = "nobase"
											Exit Do
										Else
											intBaseType = expType.exptime
											isBaseTypeSet = True
										End If
									' Reached when the base is of another family. For example,
									' TIME1 + 3 DAYS reaches the date case with base time, and
									' reports "Operand not compatible with time data type."
									Case Else
										strFixType = "type"
										Exit Do
								End Select
							' Timestamps follow the same pattern. A timestamp base changes only
							' when another timestamp is subtracted, which yields
							' exptimestampduration.
							Case expType.exptimestampduration, expType.exptimestamp

								Select Case intBaseType
									Case expType.expUnknown
										intBaseType = childType
										If (childType = expType.exptimestamp) Then
											isBaseTypeSet = True
										End If
									Case expType.exptimestamp
										If childType = expType.exptimestamp Then
											If Not isBaseTypeSet Then
												isBaseTypeSet = True
											Else
												If minusFound Then
													intBaseType = expType.exptimestampduration
													isBaseTypeSet = False
												Else
													strFixType = "base"
													Exit Do
												End If
											End If
										End If
									' On a numeric or duration base, any further duration operand
									' is rejected. A timestamp makes the base timestamp unless it
									' follows a minus.
									Case expType.expdouble, expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
										If (childType = expType.expdateduration) Or (childType = expType.exptimeduration) Or (childType = expType.exptimestampduration) Then
											strFixType = "base"
											Exit Do
										ElseIf childType = expType.exptimestamp And minusFound Then
											strFixType = "nobase"
											Exit Do
										Else
											intBaseType = expType.exptimestamp
											isBaseTypeSet = True
										End If
									Case Else
										strFixType = "type"
										Exit Do
								End Select
							' An invalid operand has already been reported lower down, so it sets
							' no message here; the check after the Select returns expinvalid at
							' once.
							Case expType.expinvalid
							Case expType.expcharacter, expType.expcharactervar
								' Here strFixType holds a full sentence rather than a key. It
								' matches none of the keys below, so it is passed to addErrMsg
								' unchanged.
								strFixType = "You cannot perform this operation on character data."
								Exit Do
							' Unknown operand types are skipped without affecting the base.
							Case expType.expunknown
							Case Else
								strFixType = "You cannot perform this operation on this type of data."
								Exit Do
						End Select
						If childType = expType.expinvalid Then
							validatescalar_exp = expType.expinvalid
							Exit Function
						End If
						' process max type
						If childType > intMaxType Then
							intMaxType = childType
						End If
						
						
					Case "term_op"
						
						' StrComp with compare mode 1 is a text comparison. Any operator other
						' than "-" clears the flag, so it applies only to the term that follows.
						If StrComp(parser.GetValue(curnode), "-", 1) = 0 Then
							minusFound = True
						Else
							minusFound = False
						End If
				End Select
				
				
				curnode = parser.GetNextSibling(curnode)
			Loop 
			
			' A date, time or timestamp base that is not marked as set at the end is reported as
			' lacking a base operand.
			If (UpgradeSupport.lenb(strFixType) = 0) And Not isBaseTypeSet Then
				If (intBaseType = expType.expdate) Or (intBaseType = expType.exptime) Or (intBaseType = expType.exptimestamp) Then
					strFixType = "nobase"
				End If
			End If
			
			' fixErrMsg names the family of the base for the message. Every Exit Do above leaves
			' curnode on the term that caused the error, so the message is attached there.
			If UpgradeSupport.lenb(strFixType) > 0 Then
				
				Select Case intBaseType
					Case expType.expdate
						fixErrMsg = "date"
					Case expType.exptime
						fixErrMsg = "time"
					Case expType.exptimestamp
						fixErrMsg = "timestamp"
					Case expType.expdouble
						fixErrMsg = "numeric"
					Case expType.expdateduration, expType.exptimeduration, expType.exptimestampduration
						fixErrMsg = "duration"
				End Select
				
				If strFixType = "base" Then
					strFixType = "You cannot perform this operation on 2 " & fixErrMsg & " data types."
				ElseIf strFixType = "type" Then 
					strFixType = "Operand not compatible with " & fixErrMsg & " data type."
				ElseIf strFixType = "invalid" Then 
					strFixType = "Invalid operand data type."
				ElseIf strFixType = "nobase" Then 
					' Only the missing-base case moves the error to the start of the whole
					' expression, because no single term is at fault.
					strFixType = "You must have at least 1 base " & fixErrMsg & " as an operand to perform this operation."
					'We don't care about expressionType
					'We want the error placed at the beginning of a scalar_exp.
					curnode = startNode
				End If
				
				addErrMsg(curnode, strFixType)
				intMaxType = expType.expinvalid
			End If
			
			' A date, time or timestamp base, or a duration, replaces the numeric maximum, so date
			' arithmetic returns its base or duration type.
			If intBaseType = expType.expdate Or intBaseType = expType.exptime Or intBaseType = expType.exptimestamp Or (intBaseType = expType.expdateduration) Or (intBaseType = expType.exptimeduration) Or (intBaseType = expType.exptimestampduration) Then
				intMaxType = intBaseType
			End If
			
			validatescalar_exp = intMaxType
			
		End If 
	End Function
	
	'****************************************************************
	'*
	'*    Name: validateTerm
	'*
	'* Routine: Determines if a term is a valid Sequel term and returns
	'*          its pseudo type. If the term is invalid, validateterm
	'*          returns expinvalid.
	'*
	'*
	'* Inputs:
	'*
	'*        curnode:       root node of a term
	'*
	'*
	'* Outputs:
	'*
	'*        reqtype:      The required type of the term.
	'*
	'* Called by:
	'*
	'*       validatescalar_exp
	'****************************************************************
	
	Private Function validateTerm(ByVal curnode As Integer, ByRef reqType As expType) As expType
		
		Dim expressionType As expType
		Dim termType As expType
		
		Dim errMsg As String
		Dim bitMask As expType
		
		' The first pass looks only at factor_op nodes, to fix the operator family of the term
		' before any factor is validated.
		curnode = parser.GetChild(curnode, 0)
		Dim tempNode As Integer
		tempNode = curnode
		While tempNode > 0
			If parser.GetLabel(tempNode) = "factor_op" Then
				Select Case UCase(parser.GetValue(tempNode))
					Case "/"
						' Division and multiplication imply a decimal result and narrow an unknown
						' reqType to expdouble. Concatenation implies character. The narrowed
						' reqType is visible to the caller, because it is ByRef.
						termType = expType.expdecimal
						If reqType = expType.expUnknown Then
							reqType = expType.expdouble
						End If
					Case "*", "MOD"
						termType = expType.expdecimal
						' For * and MOD, bitMask starts at expany, and the result becomes the
						' largest of expany and the converted factor types.
						bitMask = expType.expany
						If reqType = expType.expUnknown Then
							reqType = expType.expdouble
						End If
					Case "||", "CONCAT", "CAT"
						termType = expType.expcharacter
						If reqType = expType.expUnknown Then
							reqType = expType.expcharacter
						End If
				End Select
				
				' The first operator sets the term's type and is checked against reqType, with the
				' error attached to the term node. Every later operator must be compatible with
				' it, so a * b || c is rejected at the || node.
				If expressionType = expType.expUnknown Then
					expressionType = termType
					If reqType <> expType.expUnknown Then
						If Not typeCheck(reqType, expressionType, errMsg) Then
							addErrMsg(parser.GetParent(tempNode), "This term " & errMsg)
							validateTerm = expType.expinvalid
							Exit Function
						End If
					End If
				ElseIf Not typeCheck(termType, expressionType, "") Then 
					addErrMsg(tempNode, "You cannot mix character and numeric operator types")
					validateTerm = expType.expinvalid
					Exit Function
				End If
				
			End If
			tempNode = parser.GetNextSibling(tempNode)
		End While
		
		
		
		' The second pass validates each factor against the possibly narrowed reqType, and stops
		' at the first invalid one.
		While curnode > 0
			Select Case parser.GetLabel(curnode)
				Case "factor"
					expressionType = validateFactor(curnode, reqType)
					If expressionType = expType.expinvalid Then
						validateTerm = expType.expinvalid
						Exit Function
					Else
						' When there are no operators, termType is still unknown, so the result is
						' the largest converted factor type. With only "/", the result stays
						' expdecimal whatever the factors are.
						If bitMask > expType.expUnknown Or termType = expType.expUnknown Then
							expressionType = convertLiterals(expressionType)
							If expressionType > bitMask Then
								bitMask = expressionType
							End If
						End If
					End If
					
				Case "factor_op"
			End Select
			
			curnode = parser.GetNextSibling(curnode)
		End While
		
		If bitMask > expType.expUnknown Then
			validateTerm = bitMask
		Else
			validateTerm = termType
			
		End If
	End Function
	
	'****************************************************************
	'*
	'*    Name: validateFactor
	'*
	'* Routine: Determines if a factor is a valid Sequel factor and
	'*          returns its type. If the factor is invalid, validateFactor
	'*          returns expinvalid.
	'*
	'*
	'* Inputs:
	'*
	'*        curnode:       The root node of a factor
	'*
	'*
	'* Outputs:
	'*
	'*        reqtype:      The type of the factor
	'*
	'* Called by:
	'*
	'*       validateTerm
	'*
	'****************************************************************
	
	Private Function validateFactor(ByVal curnode As Integer, ByRef reqType As expType) As expType
		'DECLARATIONS*************************************************
		Dim ExpFactType As expType
		Dim mutexMinusNode As Boolean
		
		Dim errMsg As String
		'*************************************************************
		
		curnode = parser.GetChild(curnode, 0)
		' Children are expfact operands separated by exp_op exponent operators.
		Do While curnode > 0
			Select Case parser.GetLabel(curnode)
				Case "expfact"
					ExpFactType = validateExpFact(curnode, reqType)
					' The reqType check comes first, so a type that fails it is reported here as
					' "Value ...". An expinvalid type that passes typeCheck returns without a
					' further message.
					If Not typeCheck(reqType, ExpFactType, errMsg) Then
						addErrMsg(curnode, "Value " & errMsg)
						ExpFactType = expType.expinvalid
						Exit Do
					Else
						If ExpFactType = expType.expinvalid Then
							validateFactor = ExpFactType
							Exit Function
						End If
					End If
				Case "exp_op"
					
					' Only the first exponent operator is checked. It requires reqType to accept a
					' real and the preceding operand to be compatible with real. It then forces
					' reqType to expreal for the remaining operands, and for the caller.
					If Not mutexMinusNode Then
						
						If Not typeCheck(reqType, expType.expreal, errMsg) Then
							addErrMsg(curnode, "Value " & errMsg)
							ExpFactType = expType.expinvalid
							Exit Do
							
						End If
						
						If Not typeCheck(expType.expreal, ExpFactType, errMsg) Then
							addErrMsg(curnode, "Value " & errMsg)
							ExpFactType = expType.expinvalid
							Exit Do
						End If
						
						reqType = expType.expreal
						
					End If
					mutexMinusNode = True
			End Select
			curnode = parser.GetNextSibling(curnode)
		Loop 
		
		validateFactor = ExpFactType
	End Function
	
	
	'****************************************************************
	'*
	'*    Name: validateExpFact
	'*
	'* Routine: Determines if an expfact is a valid Sequel expfact and
	'*          returns its type. If the factor is invalid, validateExpFact
	'*          returns expinvalid.
	'*
	'*
	'* Inputs:
	'*
	'*        curnode:c      The root node of an expfact
	'*
	'*
	'* Outputs:
	'*
	'*        reqtype:       The type of the expfact
	'*
	'*
	'* Called by:
	'*
	'*      validateFactor
	'****************************************************************
	
	Private Function validateExpFact(ByVal curnode As Integer, ByRef reqType As expType) As expType
		'DECLARATIONS*************************************************
		'
		Dim ExpFactType As expType
		Dim errMsg As String
		'
		'*************************************************************
		
		
		curnode = parser.GetChild(curnode, 0)
		
		' Any label not matched below, and any special register not listed, leaves the type as
		' expunknown.
		ExpFactType = expType.expunknown 'Needed if this is a lit
		
		' A leading sign does not change the operand's type, so it is stepped over.
		If parser.GetLabel(curnode) = "sign" Then
			curnode = parser.GetNextSibling(curnode)
		End If
		
		Select Case parser.GetLabel(curnode)
			Case "lit"
				Select Case parser.GetLabel(parser.GetChild(curnode, 0))
					Case "unsigned_num_lit"
						'Decide if its an integer or decimal
						Dim varnumber As Object 
						varnumber = parser.GetValue(parser.GetChild(curnode, 0))
						' Integer literals are sized by value: up to 32768 gives small int, up to
						' 2147483648 gives integer, and anything larger gives big int. For
						' example, 40000 gives explitInteger, and a non-integer value gives
						' expLitDecimal.
						If IsInteger(varnumber) Then
							If varnumber <= 32768 Then
								ExpFactType = expType.explitSmallInt
							ElseIf varnumber <= 2147483648# Then 
								ExpFactType = expType.explitInteger
							Else
								ExpFactType = expType.explitBigInt
							End If
						Else
							ExpFactType = expType.expLitDecimal
						End If
						
					' Any other literal form is typed as a character literal.
					Case Else
						ExpFactType = expType.expLitCharacter
				End Select
			Case "column_ref"
				Dim columnRef As String
				columnRef = parser.GetValue(curnode)
				ExpFactType = getFldType(columnRef)
			Case "scalar_exp"
				' A parenthesized subexpression is checked recursively against the same reqType.
				ExpFactType = validatescalar_exp(curnode, reqType)
			Case "function_spec"
				ExpFactType = validateFunction_Spec(curnode, reqType)
			Case "set_fct_spec"
				ExpFactType = validateSet_fct_spec(curnode, reqType)
			Case "case_spec"
				ExpFactType = validateCase_Spec(curnode, reqType)
			Case "special_register"
				Select Case UCase(parser.GetValue(curnode))
					Case "USER"
						ExpFactType = expType.expcharacter
					Case "CURRENT DATE", "CURRENT_DATE"
						ExpFactType = expType.expdate
					Case "CURRENT TIME", "CURRENT_TIME"
						ExpFactType = expType.exptime
					Case "CURRENT TIMESTAMP", "CURRENT_TIMESTAMP"
						ExpFactType = expType.exptimestamp
					Case "CURRENT TIMEZONE", "CURRENT_TIMEZONE"
						ExpFactType = expType.expdecimal
					Case "CURRENT SERVER", "CURRENT_SERVER"
						ExpFactType = expType.expcharacter
				End Select
		End Select
		
		Dim siblingNode As Integer
		siblingNode = parser.GetNextSibling(curnode)
		
		' A sibling after the operand is a labeled-duration unit, as in 3 DAYS. The operand must
		' be numeric-compatible, and otherwise the error is attached to the unit node.
		If siblingNode > 0 Then
			If Not typeCheck(expType.expdouble, ExpFactType, errMsg) Then
				addErrMsg(siblingNode, "A labeled duration " & errMsg)
				ExpFactType = expType.expinvalid
			End If
			
			' This also stops an operand that was already invalid from a nested call.
			If ExpFactType = expType.expinvalid Then
				validateExpFact = expType.expinvalid
				Exit Function
			End If
			
			' The unit word fixes the duration kind: microseconds give a timestamp duration,
			' seconds to hours a time duration, and days to years a date duration.
			' validatescalar_exp then pairs these with the matching base, so 5 HOURS combines with
			' a time.
			Select Case UCase(parser.GetValue(siblingNode))
				Case "MICROSECOND", "MICROSECONDS"
					ExpFactType = expType.exptimestampduration
				Case "SECOND", "SECONDS", "MINUTE", "MINUTES", "HOUR", "HOURS"
					ExpFactType = expType.exptimeduration
				Case "DAY", "DAYS", "MONTH", "MONTHS", "YEAR", "YEARS"
					ExpFactType = expType.expdateduration
				Case Else
					ExpFactType = expType.expunknown
			End Select
		End If 
		
		validateExpFact = ExpFactType
	End Function
End Class
