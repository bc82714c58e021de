''' <summary>Creates column format adaptors.</summary>
''' <example> This example shows how to instantiate a new ColumnFormatAdaptor object and use it to get the 
''' qualified and short names of a column based on the SEUEQL.
' <code>
' Dim CFAdaptor As IColumnFormatAdaptor
' Dim ShortName As String
' Dim LongName As String
' Dim SEQUELColumn As SEQUELColumn
' 
' 'Create the column format adaptor using factory.
' CFAdaptor = ColumnFormatFactory.GetColumnFormatAdaptor()
' 
' 'Format the column name.  If the column is qualified via the file name, it will be included in the returned string.
' ShortName = CFAdaptor(SEQUELColumn)
' 
' 'The following initializes the fully qualified column name and passes it along with an indexer boolean to specify 
' 'whether or not to include the index (suffix to file name that defines scope of how to interpret a file). 
' LongName = CFAdaptor(SEQUELColumn.ColumnName, True)
' </code>
''' </example>
''' <remarks>As of January, 2006, the QualificationPreference indicates whether the fields first precede
''' the file name during qualification or follow the file name during qualification.</remarks>
<System.CLSCompliant(False)> _
 Public NotInheritable Class ColumnFormatAdaptorFactory
    ''' <summary>Indicates if the qualified field name is in format field.file (field first) 
    ''' or in format file.field (file first).</summary>
    Public Enum QualificationPreference
        ''' <summary>The indicated strings have the qualifier before the column name.</summary>
        FileField
        ''' <summary>The indicated strings have the qualifier after the column name.</summary>
        FieldFile
    End Enum

    ''' <summary>
    ''' The private constructor keeps the factory shared-only.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>Initializes a new ColumnFormatAdaptor based on the current user qualification preference.</summary>
    ''' <returns>An instantiated IColumnFormatAdaptor object.</returns>
    ''' <remarks>For details on the ColumnFormatAdaptor, see the ColumnFormatAdaptor class.</remarks>
    ''' <seealso cref="ColumnFormatAdaptor"></seealso>
    Public Shared Function GetColumnFormatAdaptor() As IColumnFormatAdaptor
        ' Only FileField selects the file-first adaptor. If reading the preference fails,
        ' GetQualificationPreferences falls through to the enum default FileField (0), so a
        ' failure also yields the file-first adaptor.
        Select Case GetQualificationPreferences()
            Case QualificationPreference.FileField
                Return New ColumnFormatFileFieldAdaptor()
            Case Else
                'For now, code everything else as field-file.
                Return New ColumnFormatFieldFileAdaptor()
        End Select
    End Function

    ''' <summary>
    ''' Maps the stored preference: Nothing, "" or "0" means FieldFile, and any other text, such
    ''' as "1", means FileField.
    ''' </summary>
    Public Shared Function GetQualificationPreferences() As QualificationPreference
        Dim preferred As String = ""

        Try
            preferred = Common.Utilities.Utility.GetQualificationPref.ToString

            Select Case preferred
                ' VB string comparison treats Nothing as equal to "", so an empty preference
                ' also lands here.
                Case Nothing, "0"
                    Return QualificationPreference.FieldFile
                Case Else
                    Return QualificationPreference.FileField
            End Select
        Catch exc As Exception
            'DebugPrint.
            Common.Utilities.Utility.DebugPrint(exc, Common.Utilities.Utility.NotifyPolicy.LogOnlyPolicy)
        End Try
    End Function

End Class

''' <summary>This is the base implementation of a field-file column representation.</summary>
''' <remarks><p>This class implements the IColumnFormat interface.</p><p>Yes, it's a good idea not to get this class confused with its sibling.</p>
''' <p>Marked CLSCompliant as false because of other (internal) cls non-compliant members.</p>
''' <p>As of January, 2006, the ColumnFormatAdaptorFactory class allows the developer to get the file field 
''' or field file representation depending on the user's preference.<p>These classes should probably be marked internal, as they will 
''' eventually be wrapped into the IObject interfaces.</p></p></remarks>
<System.CLSCompliant(False)> _
 Public Class ColumnFormatFieldFileAdaptor
    Implements IColumnFormatAdaptor

    ''' <summary>Returns the fully qualified column name in "field.file" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="fieldName">The unqualified column (field) name.</param>
    ''' <param name="fileName">The column's (file) file name (eg "table.column").</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the file name is present.</remarks>
    Public Function GetColumnName(ByVal fileName As String, ByVal fieldName As String) As String Implements IColumnFormatAdaptor.GetColumnName
        ' Arguments are swapped in the format string. Example: fileName "ORDERS" and fieldName
        ' "QTY" give "QTY.ORDERS". A null or empty file name returns the bare field name.
        If Not String.IsNullOrEmpty(fileName) Then
            Return String.Format(My.Application.Culture, "{1}.{0}", fileName, fieldName)
        Else
            Return fieldName
        End If
    End Function

    ''' <summary>Returns the fully qualified column name in "field.file" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="SEQUELColumn">The column from which to determine the column name.</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the column file name is present.</remarks>
    Public Function GetColumnName(ByVal SEQUELColumn As Data.SEQUELcolumn) As String Implements IColumnFormatAdaptor.GetColumnName
        ' A Nothing column yields an empty string rather than an exception.
        If SEQUELColumn Is Nothing Then
            Return String.Empty
        Else
            Return GetColumnName(SEQUELColumn.ColumnFile, SEQUELColumn.ColumnName)
        End If
    End Function

    ''' <summary>Returns the fully qualified column name in "field.file" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="infoColumn">The column from which to determine the column name.</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the column file name is present.  If the 
    ''' column member derived the it will resolve to the field alias.  
    ''' The field file order is preceded by a decimal prior to the field name.  The field 
    ''' file order cannot be more than 9.</remarks>
    Public Function GetColumnName(ByVal infoColumn As ISelectClauseInformation) As String Implements IColumnFormatAdaptor.GetColumnName
        ' A non-empty Derived value means the column is named by FieldAlias alone, which may
        ' be empty. Unlike the file-field adaptor, this one has no AlternateName fallback.
        If infoColumn Is Nothing Then
            Return String.Empty
        ElseIf String.IsNullOrEmpty(infoColumn.Derived) Then
            Return GetColumnName(infoColumn.FileName, infoColumn.FieldName)
        Else
            Return infoColumn.FieldAlias
        End If
    End Function

    ''' <summary>Gets a new ISelectClauseInformation object specifying the column information contained in the field file format.</summary>
    ''' <param name="field">The column in "field.file" format with hyphen position optionally indicated.</param>
    ''' <returns>A SelectClauseInformation object.</returns>
    Public Function GetColumnInfo(ByVal field As String) As ISelectClauseInformation Implements IColumnFormatAdaptor.GetColumnInfo
        Dim hyphen As Integer

        ' Only Nothing throws. An empty string yields an empty FieldName and an empty
        ' FileName.
        If field Is Nothing Then Throw New ArgumentNullException(My.Resources.ExceptionFieldNull)
        GetColumnInfo = ClauseFactory.GetSelectClauseInformation("*SEQUEL")
        With GetColumnInfo
            ' Splits at the first period. Example: "QTY.ORDERS" gives FieldName "QTY" and
            ' FileName "ORDERS". Any later periods stay in FileName.
            hyphen = field.IndexOf("."c)
            ' A period at index 0, or no period at all, keeps the whole text as FieldName with
            ' an empty FileName.
            If hyphen > 0 Then
                .FieldName = field.Substring(0, hyphen)
                .FileName = field.Substring(hyphen + 1)
            Else
                .FieldName = field
                .FileName = ""
            End If
        End With
    End Function

End Class

''' <summary>This is the base implementation of a file-field column representation.</summary>
''' <remarks><p>This class implements the IColumnFormat interface.</p><p>Yes, it's a good idea not to get this class confused with its sibling.</p>
''' <p>Marked CLSCompliant as false because of other (internal) cls non-compliant members.</p>
''' <p>As of January, 2006, the ColumnFormatAdaptorFactory class allows the developer to get the file field 
''' or field file representation depending on the user's preference.<p>These classes should probably be marked internal, as they will 
''' eventually be wrapped into the IObject interfaces.</p></p></remarks>
<System.CLSCompliant(False)> _
 Public Class ColumnFormatFileFieldAdaptor
    Implements IColumnFormatAdaptor

    ''' <summary>Returns the fully qualified column name in "file.field" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="fieldName">The unqualified column (field) name.</param>
    ''' <param name="fileName">The column's (file) file name (eg "table.column").</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the file name is present.</remarks>
    Public Function GetColumnName(ByVal fileName As String, ByVal fieldName As String) As String Implements IColumnFormatAdaptor.GetColumnName
        ' Example: fileName "ORDERS" and fieldName "QTY" give "ORDERS.QTY". A null or empty
        ' file name returns the bare field name.
        If Not String.IsNullOrEmpty(fileName) Then
            Return String.Format(My.Application.Culture, "{0}.{1}", fileName, fieldName)
        Else
            Return fieldName
        End If
    End Function

    ''' <summary>Returns the fully qualified column name in "file.field" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="SEQUELColumn">The column from which to determine the column name.</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the column file name is present.</remarks>
    Public Function GetColumnName(ByVal SEQUELColumn As Data.SEQUELcolumn) As String Implements IColumnFormatAdaptor.GetColumnName
        If SEQUELColumn Is Nothing Then
            Return String.Empty
        Else
            Return GetColumnName(SEQUELColumn.ColumnFile, SEQUELColumn.ColumnName)
        End If
    End Function

    ''' <summary>Returns the fully qualified column name in "file.field" format.  Otherwise returns
    ''' just the field name.</summary>
    ''' <param name="infoColumn">The column from which to determine the column name.</param>
    ''' <returns>The short or fully qualified column name.</returns>
    ''' <remarks>The column is qualified only if the column file name is present.  If the 
    ''' column member derived the it will first resolve to the field alias or alternate name.  
    ''' The field file order is followed by a decimal prior to the field name.  The field 
    ''' file order cannot be more than 9.</remarks>
    Public Function GetColumnName(ByVal infoColumn As ISelectClauseInformation) As String Implements IColumnFormatAdaptor.GetColumnName
        ' Nothing yields "" through the function's return variable. For derived columns,
        ' FieldAlias is preferred and AlternateName is used when the alias is empty.
        If infoColumn Is Nothing Then
            GetColumnName = ""
        ElseIf String.IsNullOrEmpty(infoColumn.Derived) Then
            Return GetColumnName(infoColumn.FileName, infoColumn.FieldName)
        ElseIf Not String.IsNullOrEmpty(infoColumn.FieldAlias) Then
            Return infoColumn.FieldAlias
        Else
            Return infoColumn.AlternateName
        End If
    End Function

    ''' <summary>Gets a new ISelectClauseInformation object specifying the column information contained in the file field format.</summary>
    ''' <param name="field">The column in "file.field" format with hyphen position optionally indicated.</param>
    ''' <returns>A SelectClauseInformation object.</returns>
    Public Function GetColumnInfo(ByVal field As String) As ISelectClauseInformation Implements IColumnFormatAdaptor.GetColumnInfo
        Dim hyphen As Integer

        ' Only Nothing throws. An empty string yields an empty FieldName and an empty
        ' FileName.
        If field Is Nothing Then Throw New ArgumentNullException(My.Resources.ExceptionFieldNull)
        GetColumnInfo = ClauseFactory.GetSelectClauseInformation("*SEQUEL")
        With GetColumnInfo
            ' Splits at the first period. Example: "ORDERS.QTY" gives FileName "ORDERS" and
            ' FieldName "QTY". A leading period, or none, keeps the whole text as FieldName.
            hyphen = field.IndexOf("."c)
            If hyphen > 0 Then
                .FileName = field.Substring(0, hyphen)
                .FieldName = field.Substring(hyphen + 1)
            Else
                .FieldName = field
                .FileName = ""
            End If
        End With
    End Function

End Class
