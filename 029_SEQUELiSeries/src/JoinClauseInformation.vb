' Describes one join condition between two FROM entries and renders it as "left operator right"
' text. Each side has a file name, file number, use-file-number value, field name and an optional
' link to its IFromClauseInformation. ToString qualifies each field with the linked entry's
' correlation when one is set, and otherwise with that side's file name; fields that are already
' qualified are left alone. A column-format adaptor, fetched from ColumnFormatAdaptorFactory once
' per instance, builds the qualified names. Equality compares the text parts and numbers, not the
' linked entries.
Option Strict On
Option Explicit On

Imports System.Text
Public Class JoinClauseInformation
    Implements IJoinClauseInformation

    ''' <summary>
    ''' These are optional links to the FROM entries on each side; only their Correlation is read
    ''' here, by ToString.
    ''' </summary>
    Private _leftFrom As IFromClauseInformation
    Private _rightFrom As IFromClauseInformation
    Private _fldNameL As String
    Private _fileNameL As String
    Private _fileNbrL As Integer
    Private _useFileNbrL As Integer
    Private _joinOperator As String
    Private _fldNameR As String
    Private _fileNameR As String
    Private _fileNbrR As Integer
    Private _useFileNbrR As Integer
    Private _include As Boolean
    Private _joinType As String
    ''' <summary>
    ''' Created when the instance is built, so every ToString call on this join uses the same
    ''' adaptor.
    ''' </summary>
    Private _columnFormatter As IColumnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor

    Public Property LeftFileName() As String Implements IJoinClauseInformation.LeftFileName
        Get
            Return _fileNameL
        End Get
        Set(ByVal value As String)
            _fileNameL = value
        End Set
    End Property

    Public Property RightFileName() As String Implements IJoinClauseInformation.RightFileName
        Get
            Return _fileNameR
        End Get
        Set(ByVal value As String)
            _fileNameR = value
        End Set
    End Property

    Public Property LeftFileNumber() As Integer Implements IJoinClauseInformation.LeftFileNumber
        Get
            Return _fileNbrL
        End Get
        Set(ByVal value As Integer)
            _fileNbrL = value
        End Set
    End Property

    Public Property RightFileNumber() As Integer Implements IJoinClauseInformation.RightFileNumber
        Get
            Return _fileNbrR
        End Get
        Set(ByVal value As Integer)
            _fileNbrR = value
        End Set
    End Property

    Public Property RightFieldName() As String Implements IJoinClauseInformation.RightFieldName
        Get
            Return _fldNameR
        End Get
        Set(ByVal value As String)
            _fldNameR = value
        End Set
    End Property

    Public Property Include() As Boolean Implements IJoinClauseInformation.Include
        Get
            Return _include
        End Get
        Set(ByVal value As Boolean)
            _include = value
        End Set
    End Property

    Public Property JoinOperator() As String Implements IJoinClauseInformation.JoinOperator
        Get
            Return _joinOperator
        End Get
        Set(ByVal value As String)
            _joinOperator = value
        End Set
    End Property

    Public Property LeftFrom() As IFromClauseInformation Implements IJoinClauseInformation.LeftFrom
        Get
            Return _leftFrom
        End Get
        Set(ByVal Value As IFromClauseInformation)
            _leftFrom = Value
        End Set
    End Property

    Public Property RightFrom() As IFromClauseInformation Implements IJoinClauseInformation.RightFrom
        Get
            Return _rightFrom
        End Get
        Set(ByVal Value As IFromClauseInformation)
            _rightFrom = Value
        End Set
    End Property

    Public Property LeftUseFileNumber() As Integer Implements IJoinClauseInformation.LeftUseFileNumber
        Get
            Return _useFileNbrL
        End Get
        Set(ByVal value As Integer)
            _useFileNbrL = value
        End Set
    End Property

    Public Property RightUseFileNumber() As Integer Implements IJoinClauseInformation.RightUseFileNumber
        Get
            Return _useFileNbrR
        End Get
        Set(ByVal value As Integer)
            _useFileNbrR = value
        End Set
    End Property

    Public Property LeftFieldName() As String Implements IJoinClauseInformation.LeftFieldName
        Get
            Return _fldNameL
        End Get
        Set(ByVal value As String)
            _fldNameL = value
        End Set
    End Property

    Public Property JoinType() As String Implements IJoinClauseInformation.JoinType
        Get
            Return _joinType
        End Get
        Set(ByVal value As String)
            _joinType = value
        End Set
    End Property

    Public Overrides Function ToString() As String Implements IJoinClauseInformation.ToString
        Dim joinFormat As StringBuilder = New StringBuilder()
        Dim fileName = GetLeftFileName()
        ' A field that already contains "name." anywhere, ignoring case, is copied unchanged;
        ' otherwise the adaptor qualifies it. Example: with correlation A, field "a.CUSNO" is
        ' kept, while "CUSNO" goes to GetColumnName("A", "CUSNO"). LeftFieldName must be set,
        ' since IndexOf is called on it.
        If (Me.LeftFieldName.IndexOf(fileName & ".", StringComparison.CurrentCultureIgnoreCase) > -1) Then
            joinFormat.Append(Me.LeftFieldName)
        Else
            joinFormat.Append(_columnFormatter.GetColumnName(fileName, Me.LeftFieldName))
        End If
        ' The operator is inserted between single spaces exactly as stored, with no check that it
        ' is a valid comparison.
        joinFormat.Append(" ")
        joinFormat.Append(Me.JoinOperator)
        joinFormat.Append(" ")
        ' The right side repeats the left-side rule, using the right entry's correlation or
        ' RightFileName; RightFieldName must also be set.
        fileName = GetRightFileName()
        If (Me.RightFieldName.IndexOf(fileName & ".", StringComparison.CurrentCultureIgnoreCase) > -1) Then
            joinFormat.Append(Me.RightFieldName)

        Else
            joinFormat.Append(_columnFormatter.GetColumnName(fileName, Me.RightFieldName))
        End If

        Return joinFormat.ToString()
    End Function

    ''' <summary>
    ''' Prefers the linked entry's correlation, so an aliased table is referenced by its alias; with
    ''' no linked entry, or an empty correlation, it falls back to LeftFileName.
    ''' </summary>
    Private Function GetLeftFileName() As String
        If (Me.LeftFrom IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.LeftFrom.Correlation)) Then
            Return Me.LeftFrom.Correlation
        Else
            Return Me.LeftFileName
        End If
    End Function

    ''' <summary>
    ''' Makes the same choice as GetLeftFileName, for the right side.
    ''' </summary>
    Private Function GetRightFileName() As String
        If (Me.RightFrom IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.RightFrom.Correlation)) Then
            Return Me.RightFrom.Correlation
        Else
            Return Me.RightFileName
        End If
    End Function

    ''' <summary>
    ''' Sends any IJoinClauseInformation to the typed overload; other objects, Nothing included, get
    ''' Object reference equality, which is False.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean Implements IJoinClauseInformation.Equals

        Dim joinClause = TryCast(obj, IJoinClauseInformation)
        If (joinClause IsNot Nothing) Then
            Return Equals(joinClause)
        Else
            Return MyBase.Equals(obj)
        End If

    End Function

    Public Overloads Function Equals(ByVal obj As IJoinClauseInformation) As Boolean
        ' Compares file names, file numbers, field names, operator and join type with VB's =,
        ' under which Nothing equals an empty string. LeftFrom, RightFrom, Include and both
        ' use-file-number values are not compared, so two joins that differ only in those are
        ' equal.
        If (obj IsNot Nothing AndAlso obj.LeftFileName = _fileNameL AndAlso obj.RightFileName = _fileNameR AndAlso _
            obj.LeftFileNumber = _fileNbrL AndAlso obj.RightFileNumber = _fileNbrR AndAlso _
            obj.LeftFieldName = _fldNameL AndAlso obj.RightFieldName = _fldNameR AndAlso _
            obj.JoinOperator = _joinOperator AndAlso obj.JoinType = _joinType) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer Implements IJoinClauseInformation.GetHashCode
        Return MyBase.GetHashCode()
    End Function
End Class
