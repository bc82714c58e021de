Imports System.Text.RegularExpressions

#Region "Additional Functions"
Friend Partial Class clsFormatSequel
    Implements IFormatSql


#Region "Moved Functions"
#Region "Token-Based Parsing Functions and Enum"
    ' Sequel Parsing
    Private Enum expType
        expunknown = 0          ' unknown field
        expany = 1          ' any field type
        expspecialvalue = 2  ' a special value - i.e. USER functions
        expsmallint = 4
        expinteger = 5
        expbigint = 6
        expnumeric = 7
        expdecimal = 8
        expreal = 9
        expdouble = 10
        expcharacter = 11
        expcharactervar = 12
        explitSmallInt = 13     ' literals
        explitInteger = 14
        explitBigInt = 15
        expLitNumeric = 16
        expLitDecimal = 17
        expLitdouble = 18
        ' no such thing as a real literal
        expliteral = 19
        expLitCharacter = 20

        expdateduration = 30
        expdate = 31
        exptimeduration = 32
        exptime = 33
        exptimestampduration = 34
        exptimestamp = 35
        expdatalink = 40
        exprowid = 41
        expparm = 998
        expinvalid = 999
    End Enum
    Private Structure clauseDef
        Dim clKey As String       ' keyword
        Dim clStart As Short  ' where the clause starts within the string
        Dim clLen As Short     ' how long the string is
        Dim clEmpty As Boolean    ' expression is empty
        Dim ClauseInput As String     '[uncleaned] input expression from the TextBox
        Dim ElemArr() As String       ' array of individual elements in the input expression
        Dim GroupCnt As Short   ' counter of the number of groups - parens groups
        Dim GroupStrt() As Integer ' array of the starts of the individual groupings
        Dim GroupEnd() As Integer ' array of tehc ends of the individual groupings
        Dim clauseArray() As String  ' array of parts of the clause
        Dim remarksArray() As String ' array of remarks associated with the clause
        Dim Errors() As String           'result of parsing the statement for errors
    End Structure
    Private Structure FunctionParm
        Dim parmName As String          ' Name
        Dim ParmType As expType         ' expected type
        Dim parmLength As String        ' length - only valid if paarmType = expCharacter or expLitCharacter
        Dim parmOptional As Boolean     ' Parm is optional
        Dim parmRepeatRate As Short ' Rate at which parms repeat (ex 2 for A,B, A1,B1)
        Dim parmValues As String        ' A list of any valid constant values
    End Structure
    Private Structure commentType
        Dim commentStart As Short
        Dim commentLen As Short
    End Structure
    Private Structure fldRefType
        Dim refName As String
        Dim refType As String
        Dim refLength As String
    End Structure
    Private Structure parseNodeType
        Dim Parent As Integer
        Dim Start As Integer
    End Structure
    Public Function IsSQLfullyParsable(strExp As String) As Boolean Implements IFormatSql.IsSQLfullyParsable
        Dim ExpOK As Boolean = False

        InitializeParser()
        ' The expression is compressed before parsing here, while DoesSqlContainVariables passes
        ' its text unchanged.
        parser.SetInputString(CompressExpression(strExp))
        parser.SetStartSymbol(parser.GetSymbolID("start"))
        parser.Parse()

        ' Check for syntax errors
        Try
            ' Only a tree whose node 3 is direct_select_stmt_n_rows and whose node 4 is fullselect
            ' counts as fully parsable. If GetLabel throws, the result stays False.
            If parser.GetLabel(3) = "direct_select_stmt_n_rows" Then
                If parser.GetLabel(4) = "fullselect" Then ExpOK = True
            End If
        Catch exCast As Exception
            ' All is well
        End Try

        Return ExpOK

    End Function
#End Region

    Public Function getTextBoxLine(ByRef aTextBox As System.Windows.Forms.TextBox, ByRef lineNum As Short) As String
        'This function will get a single line from the aTextBox
        ' Used primarily for the common code formatting functions
        Dim CurrentLineNum As Short
        Dim CurrentLen As Short
        Dim currLine As String

        CurrentLineNum = lineNum

        currLine = Space(2048)
        Mid(currLine, 1, 1) = Chr(2048 And 255)
        Mid(currLine, 2, 1) = Chr(2048 \ 256)

        'UPGRADE_WARNING: SendMessage has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        CurrentLen = CShort(CyvoTec.SendMessage(aTextBox.Handle.ToInt32, EM_GETLINE, CurrentLineNum, currLine))
        ' SendMessage returns the number of characters copied. Left keeps those and drops the rest
        ' of the 2048-character buffer, so a count of 0 gives an empty string.
        getTextBoxLine = Left(currLine, CurrentLen)
    End Function

    Function ReplaceNullVariables(ByRef sql As String, ByRef sqVars As SEQUELvariables) As String Implements IFormatSql.ReplaceNullVariables
        ' The statement is returned unchanged and sqVars is not read.
        Return sql
    End Function


    Function DoesSqlContainVariables(Sql As String) As Boolean Implements IFormatSql.DoesSqlContainVariables
        Dim hasVar As Boolean
        Try
            InitializeParser()
            parser.SetStartSymbol(parser.GetSymbolID("start"))
            parser.SetInputString(Sql)
            parser.Parse()

            ' Find all variables.
            If parser.Find(".*sequel_variable", 0) > 0 Then
                hasVar = True
            Else
                hasVar = False
            End If

            Return hasVar

        Catch ex As Exception
            VPConnector.DebugPrint("Error in DoesSqlContainVariables - returning False", True)
            ' Parser errors are logged and reported as no variables, so callers cannot tell a
            ' failure from a statement without variables.
            Return False
        End Try


    End Function
#End Region

End Class
#End Region

#Region "Subtotals Class"
''' <summary>
''' This holds one view's subtotal layout. The per-column functions live on the SEQUELcolumn objects
''' of the view passed to New, not here.
''' </summary>
Public Class clsSubtotals

    Private mvarGrandTotals As Boolean = False
    Private mvarGroupField As String = ""
    Private mvarTotalsAbove As Boolean = False
    ''' <summary>
    ''' A new instance shows totals below each group only, with no grand total.
    ''' </summary>
    Private mvarTotalsBelow As Boolean = True
    Private mvarSave As Boolean = False
    Private mvarTempJSON As String = ""
    Private mvarSEQUELobject As SEQUELobject
    Public Loaded As Boolean = False
    Public Property GrandTotal() As Boolean
        Get
            Return mvarGrandTotals
        End Get
        Set(ByVal value As Boolean)
            mvarGrandTotals = value
        End Set
    End Property
    Public Property GroupField() As String
        Get
            Return mvarGroupField
        End Get
        Set(ByVal value As String)
            mvarGroupField = value
        End Set
    End Property
    Public Property TotalsAbove() As Boolean
        Get
            Return mvarTotalsAbove
        End Get
        Set(ByVal value As Boolean)
            mvarTotalsAbove = value
        End Set
    End Property

    Public Property TotalsBelow() As Boolean
        Get
            Return mvarTotalsBelow
        End Get
        Set(ByVal value As Boolean)
            mvarTotalsBelow = value
        End Set
    End Property
    Public Property Save() As Boolean
        Get
            Return mvarSave
        End Get
        Set(ByVal value As Boolean)
            mvarSave = value
        End Set
    End Property

    Public Property TempJson() As String
        Get
            Return mvarTempJSON
        End Get
        Set(ByVal value As String)
            mvarTempJSON = value
        End Set
    End Property

    ''' <summary>
    ''' SEQobj must not be Nothing, because every save and load method reads its columns.
    ''' </summary>
    Public Sub New(SEQobj As SEQUELobject)
        mvarSEQUELobject = SEQobj
    End Sub

    ''' <summary>Puts the settings back as a new instance has them, with nothing loaded.</summary>
    Public Sub reset()
        mvarGrandTotals = False
        mvarGroupField = ""
        mvarTotalsAbove = False
        mvarTotalsBelow = True
        mvarSave = False
        mvarTempJSON = ""
        Loaded = False
    End Sub

    Public Sub SaveToUserSpace() ' this is not used.  Subtotals save with the column definitions.

        'Purpose: Save the subtotals definition as a string in the view .info data area.
        'Format: "subtotals"
        '          {"GrandTotal":true|false ,
        '           "GroupField":{name},
        '           "TotalsAbove":true|false,
        '           "TotalsBelow":true|false,
        '           "TotalFields": [
        '               {"Field":"V1","Function":"SUM"},
        '               {"Field":"V2","Function":"COUNT"}]
        '             ]
        'Where all elements of type logical are to be valued to true or false
        'Example:
        ' {"GrandTotal":false,"TotalsAbove":true,"GroupField":"V1","TotalFields":[{"Field":"V1","Function":"SUM"}]}


        Dim viewdescription As String = ""

        viewdescription = GetSubtotalsJSON()
        ' The key is the view name and library, each padded or cut to 10 characters. View "SALES"
        ' in "QGPL" gives "SALES     QGPL      ", 20 characters in all.
        mvarSEQUELobject.SaveSubtotals(Left(mvarSEQUELobject.viewName & Space(10), 10) &
            Left(mvarSEQUELobject.ViewLibrary & Space(10), 10), viewdescription)


    End Sub
    Friend Function GetSubtotalsJSON() As String
        Dim jsonTemplate As String = ""
        Dim totalFields As String
        Try
            ' Placeholders are swapped with String.Replace, not String.Format, because the
            ' template's literal JSON braces would break String.Format. Example output:
            ' {"Subtotals":{"GrandTotal":false,"GroupField":"V1","TotalsAbove":false,"TotalsBelow":true,"TotalFields":[{"Field":"V1","Function":"SUM"}]}}
            jsonTemplate &= "{""Subtotals"":{"
            jsonTemplate &= """GrandTotal"":{0},"
            jsonTemplate &= """GroupField"":""{1}"","
            jsonTemplate &= """TotalsAbove"":{2},"
            jsonTemplate &= """TotalsBelow"":{3},"
            jsonTemplate &= """TotalFields"":[{4}]"
            jsonTemplate &= "}}"

            totalFields = ""
            For Each col As SEQUELcolumn In mvarSEQUELobject.SEQUELcolumns
                ' Only columns with a subtotal function are written, with a comma between entries,
                ' so no such columns gives "TotalFields":[].
                If col.SubtotalFunction IsNot Nothing Then
                    If totalFields.Length > 0 Then
                        totalFields &= ","
                    End If
                    totalFields &= "{""Field"":""" & col.ColumnName & ""","
                    totalFields &= """Function"":""" & col.SubtotalFunction & """}"
                End If
            Next

            ' Boolean.ToString gives "True" or "False", and lowercasing yields the JSON literals
            ' true and false.
            jsonTemplate = jsonTemplate.Replace("{0}", GrandTotal.ToString.ToLower)
            jsonTemplate = jsonTemplate.Replace("{1}", GroupField)
            jsonTemplate = jsonTemplate.Replace("{2}", TotalsAbove.ToString.ToLower)
            jsonTemplate = jsonTemplate.Replace("{3}", TotalsBelow.ToString.ToLower)
            jsonTemplate = jsonTemplate.Replace("{4}", totalFields)

            Return jsonTemplate
        Catch ex As Exception
            ' Any failure yields an empty string rather than partial JSON.
            Return ""
        End Try


    End Function
    Public Sub LoadFromUserSpace()

        Dim viewdescription As String = ""

        viewdescription = mvarSEQUELobject.LoadSubtotals()

        ' Nothing or an empty string leaves every current setting and Loaded as they were.
        If viewdescription Is Nothing OrElse viewdescription.Length = 0 Then
            VPConnector.DebugPrint("No Subtotals defined", True)
            Return
        End If

        SetSubtotalsFromJSON(viewdescription)

    End Sub


    Public Function SetSubtotalsFromJSON(json As String) As Object
        Dim ret As Object
        Dim m As Match
        Dim m2 As Match


        VPConnector.DebugPrint("Subtotal definition", True)
        VPConnector.DebugPrint(json, True)

        Save = True ' allows for next view data multiple to be rendered with the default subtotal set.
        Try
            ' This matches only the exact text "GrandTotal":true with no spaces. Any other
            ' spelling or a missing key gives False, and the same holds for TotalsAbove and
            ' TotalsBelow.
            If json.Contains("""GrandTotal"":true") Then
                GrandTotal = True
            Else
                GrandTotal = False
            End If
            ' get groupfield
            m = System.Text.RegularExpressions.Regex.Match(json, """GroupField"":""(.*?)""", RegexOptions.IgnoreCase)
            If m.Groups.Count > 1 Then
                GroupField = m.Groups(1).Value
            End If
            If json.Contains("""TotalsAbove"":true") Then
                TotalsAbove = True
            Else
                TotalsAbove = False
            End If
            If json.Contains("""TotalsBelow"":true") Then
                TotalsBelow = True
            Else
                TotalsBelow = False
            End If
            ' Every column is cleared first, so a column absent from the JSON loses any earlier
            ' function.
            For Each col As SEQUELcolumn In mvarSEQUELobject.SEQUELcolumns
                col.SubtotalFunction = Nothing
            Next
            m = Regex.Match(json, """Field"":""(.*?)""", RegexOptions.IgnoreCase)
            If (m.Groups.Count > 1) Then
                m2 = Regex.Match(json, """Function"":""(.*?)""", RegexOptions.IgnoreCase)
            End If
            ' Fields and functions are paired by position, so the nth "Field" value gets the nth
            ' "Function" value and every entry needs both keys. A field that names no column is
            ' skipped.
            While (m.Groups.Count > 1)
                For Each col As SEQUELcolumn In mvarSEQUELobject.SEQUELcolumns
                    If String.Compare(col.ColumnName, m.Groups(1).Value, True) = 0 Then
                        col.SubtotalFunction = m2.Groups(1).Value
                        Exit For
                    End If
                Next
                m = m.NextMatch()
                m2 = m2.NextMatch()
            End While

        Catch ex As Exception
            VPConnector.DebugPrint("Error in clsSubtotals.SetSubtotalsJSON.", True)
            VPConnector.DebugPrint(ex.Message, True)
        End Try
        ' This is set even when parsing threw, so Loaded means a load was tried, not that it
        ' succeeded.
        Loaded = True
        Return ret
    End Function

End Class


#End Region
