Imports System.Reflection
Imports SEQUEL.Data
Imports Xunit

' The join search over a WHERE clause (clsFormatSequel.extractJoinsFromWhere), run on a parse tree
' built by hand, as the grammar gives it, since the parser here reads no grammar.
Public Class WhereJoinTests

    ' A parse tree of labelled nodes, numbered from 1 in the order added.
    Private Class Tree
        Implements PGMRX120Lib.Pgmr

        ''' <summary>
        ''' Index 0 is a placeholder, so real nodes start at 1. A result of 0 then means no node,
        ''' which is what GetChild and GetNextSibling return at the end.
        ''' </summary>
        Private ReadOnly labels As New List(Of String) From {""}
        Private ReadOnly values As New List(Of String) From {""}
        Private ReadOnly parents As New List(Of Integer) From {0}

        ''' <summary>
        ''' Appends a node under parent and returns its number. Parent 0 makes a top-level node.
        ''' </summary>
        Public Function Add(parent As Integer, label As String, Optional value As String = "") As Integer
            labels.Add(label) : values.Add(value) : parents.Add(parent)
            Return labels.Count - 1
        End Function

        ' A scalar_exp down to a column_ref, as "T1.K" or "A".
        Public Sub AddColumn(parent As Integer, name As String)
            ' Every level carries the full name as its value. The column_ref ends with one
            ' identifier per dotted part, so T1.K gives T1 and K.
            Dim node As Integer = Add(parent, "scalar_exp", name)
            For Each label As String In {"term", "factor", "expfact", "column_ref"}
                node = Add(node, label, name)
            Next
            For Each part As String In Split(name, ".")
                Add(node, "identifier", part)
            Next
        End Sub

        ''' <summary>
        ''' Scans all nodes, so children come back in the order they were added.
        ''' </summary>
        Private Function Children(node As Integer) As List(Of Integer)
            Children = New List(Of Integer)
            For i As Integer = 1 To parents.Count - 1
                If parents(i) = node Then Children.Add(i)
            Next
        End Function

        Public Function GetNumChildren(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetNumChildren
            Return Children(node).Count
        End Function
        ''' <summary>
        ''' The index is zero-based, and an index past the last child gives 0.
        ''' </summary>
        Public Function GetChild(node As Integer, index As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetChild
            Return If(index < Children(node).Count, Children(node)(index), 0)
        End Function
        Public Function GetNextSibling(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetNextSibling
            ' The siblings are the parent's children. The result is the next one, or 0 after the
            ' last; top-level nodes count as siblings of each other.
            Dim siblings As List(Of Integer) = Children(parents(node))
            Dim at As Integer = siblings.IndexOf(node)
            Return If(at + 1 < siblings.Count, siblings(at + 1), 0)
        End Function
        Public Function GetLabel(node As Integer) As String Implements PGMRX120Lib.Pgmr.GetLabel
            ' Node 0 and numbers past the end give an empty label.
            Return If(node > 0 And node < labels.Count, labels(node), "")
        End Function
        Public Function GetValue(node As Integer) As String Implements PGMRX120Lib.Pgmr.GetValue
            Return If(node > 0 And node < values.Count, values(node), "")
        End Function
        Public Function Find(path As String, node As Integer) As Integer Implements PGMRX120Lib.Pgmr.Find
            ' The start node is ignored. Leading dots are trimmed, the first node with that label
            ' is returned, and -1 is returned when none has it.
            Return labels.IndexOf(path.TrimStart("."c))
        End Function
        Public Function GetParent(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetParent
            ' Gives 0 for a top-level node.
            Return parents(node)
        End Function

        ''' <summary>
        ''' The tree is built by hand beforehand, so setting a grammar and parsing do nothing and
        ''' only report success.
        ''' </summary>
        Public Function SetGrammar(grammarFile As String) As Boolean Implements PGMRX120Lib.Pgmr.SetGrammar
            Return True
        End Function
        Public Sub SetInputString(text As String) Implements PGMRX120Lib.Pgmr.SetInputString
        End Sub
        Public Sub SetStartSymbol(symbolID As Integer) Implements PGMRX120Lib.Pgmr.SetStartSymbol
        End Sub
        Public Function Parse() As Boolean Implements PGMRX120Lib.Pgmr.Parse
            Return True
        End Function
        Public Function GetSymbolID(name As String) As Integer Implements PGMRX120Lib.Pgmr.GetSymbolID
            Return 0
        End Function
        Public Function GetInputBuffer(pos As Integer, length As Integer) As String Implements PGMRX120Lib.Pgmr.GetInputBuffer
            Return ""
        End Function
        Public Function GetInputLength() As Integer Implements PGMRX120Lib.Pgmr.GetInputLength
            Return 0
        End Function
        Public Function GetNumNodes() As Integer Implements PGMRX120Lib.Pgmr.GetNumNodes
            ' The count leaves out the placeholder.
            Return labels.Count - 1
        End Function
        Public Function GetNumErrors() As Integer Implements PGMRX120Lib.Pgmr.GetNumErrors
            Return 0
        End Function
        Public Function GetErrorDetail(index As Integer, detail As String) As Object Implements PGMRX120Lib.Pgmr.GetErrorDetail
            Return Nothing
        End Function
        ''' <summary>
        ''' The members from here to the end of the class answer only 0.
        ''' </summary>
        Public Function GetPrevSibling(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetPrevSibling
            Return 0
        End Function
        Public Function GetValuePos(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetValuePos
            Return 0
        End Function
        Public Function GetValueSize(node As Integer) As Integer Implements PGMRX120Lib.Pgmr.GetValueSize
            Return 0
        End Function
        Public Function StartSearch(path As String, node As Integer) As Integer Implements PGMRX120Lib.Pgmr.StartSearch
            Return 0
        End Function
        Public Function FindNext(search As Integer) As Integer Implements PGMRX120Lib.Pgmr.FindNext
            Return 0
        End Function
    End Class

    ' Runs the join search on the tree with the clause text in entries 0 and 1, as fmtWhereHaving
    ' leaves them, and returns the WHERE clause's entries.
    Private Shared Function ExtractJoins(tree As Tree, text As String) As String()
        ' clsFormatSequel is created by reflection with "*SQL" twice and a fresh connection.
        Dim formatterType As Type = GetType(SEQUELobject).Assembly.GetType("SEQUEL.Data.clsFormatSequel")
        Dim formatter As Object = Activator.CreateInstance(formatterType, New Object() {"*SQL", "*SQL", New SEQUELconnection()})
        Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The hand-built tree takes the place of the formatter's parser.
        formatterType.GetField("parser", Hidden).SetValue(formatter, tree)
        Dim clauses As Array = CType(formatterType.GetField("clauseArr", Hidden).GetValue(formatter), Array)
        ' clauseArr holds structures, and GetValue returns a boxed copy. clauseArray is set on
        ' that box, and the box is stored back in slot 0 so the change is not lost.
        Dim clause As ValueType = CType(clauses.GetValue(0), ValueType)
        Dim entries As FieldInfo = clause.GetType().GetField("clauseArray")
        ' Entries 0 and 1 both hold the clause text.
        entries.SetValue(clause, New String() {text, text})
        clauses.SetValue(clause, 0)
        formatterType.GetMethod("extractJoinsFromWhere", Hidden).Invoke(formatter, Nothing)
        ' Slot 0 is read again after the search, so any change the search made is seen.
        Return CType(entries.GetValue(clauses.GetValue(0)), String())
    End Function

    <Fact>
    Public Sub SubqueryComparisonBeforeAJoinIsKept_AndAJoinAloneIsTaken()
        Dim text As String = "A = (SELECT MAX(B) FROM U) AND T1.K = T2.K"
        Dim tree As New Tree()
        ' A search_condition over a boolean_term, whose boolean_factor children are separated by
        ' an AND boolean_factor_op.
        Dim term As Integer = tree.Add(tree.Add(0, "search_condition", text), "boolean_term", text)
        Dim comparison As Integer = tree.Add(tree.Add(tree.Add(term, "boolean_factor", "A = (SELECT MAX(B) FROM U)"), "predicate"), "comp_predicate")
        tree.AddColumn(comparison, "A")
        tree.Add(comparison, "comp_op", "=")
        ' The right side is a subselect rather than a column.
        tree.Add(comparison, "subselect", "(SELECT MAX(B) FROM U)")
        tree.Add(term, "boolean_factor_op", "AND")
        ' The second factor compares two qualified columns.
        Dim join As Integer = tree.Add(tree.Add(tree.Add(term, "boolean_factor", "T1.K = T2.K"), "predicate"), "comp_predicate")
        tree.AddColumn(join, "T1.K")
        tree.Add(join, "comp_op", "=")
        tree.AddColumn(join, "T2.K")

        ' When a subquery comparison comes before the join, both entries must come back unchanged.
        Assert.Equal(New String() {text, text}, ExtractJoins(tree, text))

        Dim joinOnly As New Tree()
        ' A single comparison of two qualified columns, with no other factor.
        join = joinOnly.Add(joinOnly.Add(joinOnly.Add(joinOnly.Add(joinOnly.Add(0, "search_condition"), "boolean_term"), "boolean_factor", "T1.K = T2.K"), "predicate"), "comp_predicate")
        joinOnly.AddColumn(join, "T1.K")
        joinOnly.Add(join, "comp_op", "=")
        joinOnly.AddColumn(join, "T2.K")
        ' Entry 1 must become tab-separated: the parts of the left name, the operator, the parts
        ' of the right name, then the predicate text.
        Assert.Equal("T1" & vbTab & "K" & vbTab & "=" & vbTab & "T2" & vbTab & "K" & vbTab & "T1.K = T2.K", ExtractJoins(joinOnly, "T1.K = T2.K")(1))
    End Sub

End Class
