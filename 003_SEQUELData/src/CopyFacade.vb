''' <summary>
''' Copies one SEQUELobject's definition into another, overwriting the target in place.
''' CopySEQUELObject rebuilds the target's variables through RemoveAllVariablesFromObject, copies
''' the execution, SQL and repository settings, and calls CopyTableProperties only for table
''' objects. Subtotals are reset first and then refilled from the source's LoadSubtotals result, and
''' any exception from that last step is ignored.
''' </summary>
Public Class CopyFacade
    Shared Sub CopySEQUELObject(ByRef TargetObject As SEQUELobject, ByRef SourceObject As SEQUELobject)
        ' The target's variables are cleared only inside this branch, so when the source has no
        ' variables the target keeps the ones it already had.
        If SourceObject.SEQUELvariables.count > 0 Then
            Call RemoveAllVariablesFromObject(TargetObject.SEQUELvariables)
            Dim i As Short
            For i = 1 To SourceObject.SEQUELvariables.count
                Dim sv As SEQUELvariable
                sv = SourceObject.SEQUELvariables.Item(i)
                Dim newVar As SEQUELvariable
                ' Each variable is added as a new entry on the target rather than shared with the
                ' source; the tenth argument is omitted and left to Add's default.
                newVar = TargetObject.SEQUELvariables.Add(sv.VariableName, sv.VariableType, sv.Length, sv.PromptText, sv.DefaultValue, sv.IntegrityRule, sv.OmitLeading, sv.OmitTrailing, sv.ExtendedHelp, , sv.DesignValue)
                ' Add can return Nothing, so the current value is set only on a variable it
                ' actually created; the value is not among Add's arguments.
                If Not newVar Is Nothing Then
                    newVar.VariableValue = sv.VariableValue
                End If
            Next i
        End If
        TargetObject.ExecJoinType = SourceObject.ExecJoinType
        TargetObject.DataBase = SourceObject.DataBase
        TargetObject.Syntax = SourceObject.Syntax
        TargetObject.ExecAllowCopy = SourceObject.ExecAllowCopy
        TargetObject.ExecDateFmt = SourceObject.ExecDateFmt
        TargetObject.ExecDateSep = SourceObject.ExecDateSep
        TargetObject.ExecIgnDecErr = SourceObject.ExecIgnDecErr
        TargetObject.ExecJoinOrder = SourceObject.ExecJoinOrder
        TargetObject.ExecOptimize = SourceObject.ExecOptimize
        TargetObject.ExecTimeFmt = SourceObject.ExecTimeFmt
        TargetObject.ExecTimeSep = SourceObject.ExecTimeSep
        TargetObject.ExecUniqueKey = SourceObject.ExecUniqueKey
        TargetObject.RunUsingSQL = SourceObject.RunUsingSQL
        TargetObject.sqlStmt = SourceObject.sqlStmt

        ' Reset runs before Subtotals is refilled at the end, so if LoadSubtotals throws, the
        ' target is left with reset subtotals rather than its old ones.
        TargetObject.Subtotals.reset()
        ' Table dimensions and report file names are copied only for the matching source type; for
        ' any other type the target keeps what it already held.
        If SourceObject.ObjectType = SEQUELobject.ObjectTypeEnum.Table Then
            Call CopyTableProperties(TargetObject, SourceObject)
        End If
        If SourceObject.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
            TargetObject.ReportDataFile = SourceObject.ReportDataFile
            TargetObject.ReportDefFile = SourceObject.ReportDefFile
        End If
        TargetObject.RepositoryFileName = SourceObject.RepositoryFileName
        TargetObject.RepositoryFilePath = SourceObject.RepositoryFilePath
        TargetObject.RepositoryName = SourceObject.RepositoryName

        Try
            TargetObject.Subtotals.TempJson = SourceObject.LoadSubtotals()
        Catch ex As Exception

        End Try


    End Sub

    Shared Function RemoveAllVariablesFromObject(ByRef varObject As SEQUELvariables)
        Dim v As Short
        ' Removing from the highest index down to 1 keeps the indexes of the items still to be
        ' removed from shifting after each Remove.
        For v = varObject.count To 1 Step -1
            varObject.Remove(v)
        Next v
    End Function

    Shared Sub CopyTableProperties(ByRef TargetObject As SEQUELobject, ByRef SourceObject As SEQUELobject)
        ' Clears the target first, then adds a fresh TableDimension for each source entry, passing
        ' its fieldName as the key.
        TargetObject.TableDimensions.RemoveAll()
        Dim tableDim As TableDimension
        For Each tableDim In SourceObject.TableDimensions
            Dim newTableDim As New TableDimension
            With newTableDim
                .fieldName = tableDim.fieldName
                .FieldType = tableDim.FieldType
                .FieldLen = tableDim.FieldLen
                .Heading1 = tableDim.Heading1
                .Heading2 = tableDim.Heading2
                .Heading3 = tableDim.Heading3
                .SeqNum = tableDim.SeqNum
                .Break = tableDim.Break
                .BreakText = tableDim.BreakText
            End With
            TargetObject.TableDimensions.Add(newTableDim, newTableDim.fieldName)
        Next
        tableDim = Nothing
    End Sub

End Class
