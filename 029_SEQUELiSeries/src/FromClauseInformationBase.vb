''' <summary>
''' Holds one table entry of a query's FROM list: a library and file, a member and format, a
''' correlation name, a number, include and got-fields flags, and an optional join to another entry.
''' Every property is a plain get/set with no checks, so any value is stored as given, Nothing
''' included. Subclasses supply only ToString, which renders the entry in their own syntax. Equality
''' is fixed here and compares only file, library and correlation. List lookups such as Contains
''' therefore treat entries as duplicates by those three alone.
''' </summary>
Public MustInherit Class FromClauseInformationBase
    Implements IFromClauseInformation

    Private _library As String
    Private _file As String
    Private _member As String
    Private _Format As String
    Private _correlation As String
    Private _number As Integer
    Private _include As Boolean
    Private _gotFields As Boolean
    Private _joinClause As IJoinClauseInformation

    Public Property Correlation() As String Implements IFromClauseInformation.Correlation
        Get
            Return _correlation
        End Get
        Set(ByVal value As String)
            _correlation = value
        End Set
    End Property

    Public Property Format() As String Implements IFromClauseInformation.Format
        Get
            Return _Format
        End Get
        Set(ByVal value As String)
            _Format = value
        End Set
    End Property

    Public Property GotFields() As Boolean Implements IFromClauseInformation.GotFields
        Get
            Return _gotFields
        End Get
        Set(ByVal value As Boolean)
            _gotFields = value
        End Set
    End Property

    Public Property Include() As Boolean Implements IFromClauseInformation.Include
        Get
            Return _include
        End Get
        Set(ByVal value As Boolean)
            _include = value
        End Set
    End Property

    Public Property Library() As String Implements IFromClauseInformation.Library
        Get
            Return _library
        End Get
        Set(ByVal value As String)
            _library = value
        End Set
    End Property

    Public Property File() As String Implements IFromClauseInformation.File
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value
        End Set
    End Property

    Public Property Number() As Integer Implements IFromClauseInformation.Number
        Get
            Return _number
        End Get
        Set(ByVal value As Integer)
            _number = value
        End Set
    End Property

    Public Property Member() As String Implements IFromClauseInformation.Member
        Get
            Return _member
        End Get
        Set(ByVal value As String)
            _member = value
        End Set
    End Property

    Public Property JoinClause() As IJoinClauseInformation Implements IFromClauseInformation.JoinClause
        Get
            Return _joinClause
        End Get
        Set(ByVal value As IJoinClauseInformation)
            _joinClause = value
        End Set
    End Property


    ''' <summary>
    ''' Each subclass decides the text form: FromClauseInformationOther adds JoinClause to its
    ''' output, while FromClauseInformationSEQUEL ignores it.
    ''' </summary>
    Public MustOverride Overrides Function ToString() As String Implements IFromClauseInformation.ToString

    ''' <summary>
    ''' Two entries are equal when File, Library and Correlation match, ignoring case under the
    ''' current culture. A correlation never set counts as empty, as ToString takes it. Member,
    ''' Format, Number, Include and JoinClause are not compared, so the same file joined twice
    ''' needs distinct correlations to count as different.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean Implements IFromClauseInformation.Equals
        Dim fromClause = TryCast(obj, IFromClauseInformation)
        If (fromClause IsNot Nothing) Then
            ' The other entry's File and Library must be non-Nothing, because Equals is called on
            ' them; Me's values may be Nothing, which just compares unequal. Example: LIB1/ORDERS
            ' with no correlation equals lib1/orders with an empty correlation.
            If fromClause.File.Equals(Me.File, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                fromClause.Library.Equals(Me.Library, StringComparison.CurrentCultureIgnoreCase) AndAlso _
                String.Equals(If(fromClause.Correlation, ""), If(Me.Correlation, ""), StringComparison.CurrentCultureIgnoreCase) Then
                Return True
            Else
                Return False
            End If
        Else
            ' Anything that is not an IFromClauseInformation, Nothing included, falls to
            ' Object.Equals, which is reference identity and so gives False here.
            Return MyBase.Equals(obj)
        End If
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer Implements IFromClauseInformation.GetHashCode
        Return MyBase.GetHashCode()
    End Function
End Class
