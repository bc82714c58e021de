' Holds the settings for one item of a SELECT list and leaves building its text to each subclass
' through ToString. CopyFrom fills most of the fields from a SEQUELcolumn, and CopyTo pushes the
' name, alias, derived expression, file and flag values onto another ISelectClauseInformation. Two
' items count as equal when their alias, field name and derived expression match, ignoring case
' under the current culture. GetHashCode keys on those same three values.
Option Strict On
Option Explicit On
Option Infer Off

Imports SEQUEL.Data

''' <summary>
''' This class is used to define one field in a SELECT statement
''' </summary>
<CLSCompliant(False)> _
Public MustInherit Class SelectClauseInformationBase
    Implements ISelectClauseInformation

    ''' <summary>
    ''' These seven strings start empty rather than Nothing, so the String.Equals calls on
    ''' FieldAlias, FieldName and Derived in the Equals overload have an object to work on. The
    ''' fields declared below them start as Nothing.
    ''' </summary>
    Private _name As String = ""
    Private _fileName As String = ""
    Private _fileCorrelation As String = ""
    Private _altname As String = ""
    Private _displayName As String = ""
    Private _fieldAlias As String = ""
    Private _derived As String = ""
    Private _required As Boolean
    Private _grouping As Boolean
    Private _fieldType As SEQUELcolumn.ColumnDataTypes
    Private _editCode As String
    Private _fieldLength As String
    Private _header1 As String
    Private _header2 As String
    Private _header3 As String
    ''' <summary>
    ''' Each instance gets its own adaptor from the factory, and subclasses can swap it through the
    ''' protected ColumnFormatter property. The subclasses' ToString uses this adaptor to render the
    ''' column name when no derived expression is set.
    ''' </summary>
    Private _columnFormatter As IColumnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor

    Public Property Grouping() As Boolean Implements ISelectClauseInformation.Grouping
        Get
            Return Me._grouping
        End Get
        Set(ByVal value As Boolean)
            _grouping = value
        End Set
    End Property

    Public Property Derived() As String Implements ISelectClauseInformation.Derived
        Get
            Return Me._derived
        End Get
        Set(ByVal value As String)
            Me._derived = value
        End Set
    End Property

    Public Property FieldAlias() As String Implements ISelectClauseInformation.FieldAlias
        Get
            Return Me._fieldAlias
        End Get
        Set(ByVal value As String)
            Me._fieldAlias = value
        End Set
    End Property

    Public Property AlternateName() As String Implements ISelectClauseInformation.AlternateName
        Get
            Return Me._altname
        End Get
        Set(ByVal value As String)
            Me._altname = value
        End Set
    End Property

    Public Property DisplayName() As String Implements ISelectClauseInformation.DisplayName
        Get
            Return Me._displayName
        End Get
        Set(ByVal value As String)
            Me._displayName = value
        End Set
    End Property

    Public Property FileName() As String Implements ISelectClauseInformation.FileName
        Get
            Return Me._fileName
        End Get
        Set(ByVal value As String)
            Me._fileName = value
        End Set
    End Property

    Public Property FileCorrelation() As String Implements ISelectClauseInformation.FileCorrelation
        Get
            Return _fileCorrelation
        End Get
        Set(ByVal value As String)
            _fileCorrelation = value
        End Set
    End Property

    Public Property Required() As Boolean Implements ISelectClauseInformation.Required
        Get
            Return Me._required
        End Get
        Set(ByVal value As Boolean)
            Me._required = value
        End Set
    End Property

    Public Property FieldName() As String Implements ISelectClauseInformation.FieldName
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Public Property FieldType() As SEQUELcolumn.ColumnDataTypes Implements ISelectClauseInformation.FieldType
        Get
            Return Me._fieldType
        End Get
        Set(ByVal value As SEQUELcolumn.ColumnDataTypes)
            Me._fieldType = value
        End Set
    End Property

    ''' <summary>
    ''' Protected so that only subclasses can read or replace the adaptor that turns this item into
    ''' a column name.
    ''' </summary>
    Protected Property ColumnFormatter() As IColumnFormatAdaptor
        Get
            Return Me._columnFormatter
        End Get
        Set(ByVal value As IColumnFormatAdaptor)
            Me._columnFormatter = value
        End Set
    End Property


    Public Property EditCode() As String Implements ISelectClauseInformation.EditCode
        Get
            Return _editCode
        End Get
        Set(ByVal value As String)
            _editCode = value
        End Set
    End Property

    Public Property FieldLength As String Implements ISelectClauseInformation.FieldLength
        Get
            Return _fieldLength
        End Get
        Set(value As String)
            _fieldLength = value
        End Set
    End Property

    Public Property Header1 As String Implements ISelectClauseInformation.Header1
        Get
            Return _header1
        End Get
        Set(value As String)
            _header1 = value
        End Set
    End Property

    Public Property Header2 As String Implements ISelectClauseInformation.Header2
        Get
            Return _header2
        End Get
        Set(value As String)
            _header2 = value
        End Set
    End Property

    Public Property Header3 As String Implements ISelectClauseInformation.Header3
        Get
            Return _header3
        End Get
        Set(value As String)
            _header3 = value
        End Set
    End Property


    ''' <summary>
    ''' Copies values from this item onto an existing target instead of creating a new one.
    ''' FieldLength and the three headers are not written, so the target keeps whatever values it
    ''' already had for them.
    ''' </summary>
    Public Sub CopyTo(ByVal newSelectFields As ISelectClauseInformation) Implements ISelectClauseInformation.CopyTo
        If newSelectFields Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionSelectFieldNull)
        End If
        With newSelectFields
            .AlternateName = Me._altname
            .Derived = Me._derived
            .DisplayName = Me._displayName
            .FieldAlias = Me._fieldAlias
            .FieldName = Me._name
            .FieldType = Me._fieldType
            .FileCorrelation = Me._fileCorrelation
            .FileName = Me._fileName
            .Grouping = Me._grouping
            .Required = Me._required
            .EditCode = Me._editCode
        End With
    End Sub

    ''' <summary>
    ''' Loads values from a column definition. Derived, Grouping, Required and FileCorrelation are
    ''' not touched here, so they keep their current values.
    ''' </summary>
    Public Sub CopyFrom(ByVal newSelectFields As SEQUELcolumn) Implements ISelectClauseInformation.CopyFrom
        If newSelectFields Is Nothing Then
            Throw New ArgumentNullException(My.Resources.ExceptionSelectFieldNull)
        End If
        With newSelectFields
            Me._altname = .ColumnAltName
            Me._displayName = .ColumnDisplayName
            Me._fieldAlias = .ColumnAlias
            Me._name = .ColumnName
            Me._fieldType = .ColumnType
            Me._fileName = .ColumnFile
            Me._editCode = .ColumnEditCode
            Me._header1 = .ColumnHeading1
            Me._header2 = .ColumnHeading2
            Me._header3 = .ColumnHeading3
        End With
    End Sub

    ''' <summary>
    ''' Objects that are not an ISelectClauseInformation fall back to Object.Equals, which compares
    ''' references. Anything else goes to the field-by-field overload below.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements ISelectClauseInformation.Equals
        Dim retVal As Boolean
        Dim t As ISelectClauseInformation = TryCast(obj, ISelectClauseInformation)

        If t Is Nothing Then
            retVal = MyBase.Equals(obj)
        Else
            retVal = Me.Equals(t)
        End If
        Return retVal
    End Function

    Public Overloads Function Equals(ByVal compareClause As ISelectClauseInformation) As Boolean Implements ISelectClauseInformation.Equals

        ' Short-circuiting stops at a Nothing argument before any property is read. For example,
        ' an alias of "Total" matches "TOTAL" as long as the field name and derived expression
        ' also match.
        If (Not compareClause Is Nothing) AndAlso (compareClause.FieldAlias.Equals(Me.FieldAlias, StringComparison.CurrentCultureIgnoreCase)) AndAlso (compareClause.FieldName.Equals(Me.FieldName, StringComparison.CurrentCultureIgnoreCase)) AndAlso (compareClause.Derived.Equals(Me.Derived, StringComparison.CurrentCultureIgnoreCase)) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Overrides Function GetHashCode() As Integer Implements ISelectClauseInformation.GetHashCode
        ' Uses the same culture-insensitive comparer as Equals, so items that Equals treats as
        ' equal hash alike. A Nothing field is hashed as an empty string.
        Dim comparer As StringComparer = StringComparer.CurrentCultureIgnoreCase
        ' XOR does not care about order, so swapping the alias and the field name gives the same
        ' hash, but Equals still tells those two items apart.
        Return comparer.GetHashCode(If(Me._fieldAlias, "")) Xor comparer.GetHashCode(If(Me._name, "")) Xor comparer.GetHashCode(If(Me._derived, ""))
    End Function

    Public MustOverride Overrides Function ToString() As String Implements ISelectClauseInformation.ToString

End Class
