' Turns the wizard's collected choices into view information for the builder: the original view
' becomes the template, and each text or marker option adds one column to ViewColumns. Translate
' is the single entry point. It fetches a fresh column format adaptor, then calls the Create
' methods in a fixed order, so columns are appended as Addr, Lat, Lng, Text, Label, Tab, Size, ID,
' Color, Custom. Text options pass through AddMergedColumn, which parses merge text; marker
' options pass through CreateCaseField, which builds a case expression from a condition list.
' GetObject hands out one shared instance.
Imports SEQUEL.iSeries

Public Class WizardDataToViewInfoTranslator
    Implements ITranslator(Of WizardData, SEQUEL.Design.Builders.IViewInformation)

    ''' <summary>
    ''' Created lazily by GetObject; the constructor is private, so this is the only instance.
    ''' </summary>
    Private Shared _translator As WizardDataToViewInfoTranslator
    ''' <summary>
    ''' Replaced at the start of each Translate. AddMergedColumn relies on it, so the text columns
    ''' can only be built after Translate has set it.
    ''' </summary>
    Private _columnFormatAdaptor As iSeries.IColumnFormatAdaptor
    ''' <summary>
    ''' Created once in the constructor and reused by every translation.
    ''' </summary>
    Private _caseBuilder As ICaseBuilder

    Private Sub New()
        _caseBuilder = New CaseBuilder
    End Sub

    Public Shared Function GetObject() As WizardDataToViewInfoTranslator
        If _translator Is Nothing Then
            _translator = New WizardDataToViewInfoTranslator
        End If

        Return _translator
    End Function

    Public Sub Translate(ByVal fromValue As WizardData, ByVal toValue As Builders.IViewInformation) Implements ITranslator(Of WizardData, Builders.IViewInformation).Translate
        ' If either argument is Nothing, the call does nothing and toValue is left unchanged.
        If (fromValue IsNot Nothing) AndAlso (toValue IsNot Nothing) Then
            _columnFormatAdaptor = ColumnFormatAdaptorFactory.GetColumnFormatAdaptor

            toValue.TemplateView = fromValue.OriginalView
            toValue.UseTemplate = True

            ' The order of these calls is the order of the output columns, so reordering them
            ' reorders the view.
            CreateAddressFields(fromValue, toValue)
            CreateLatitudeFields(fromValue, toValue)
            CreateLongitudeFields(fromValue, toValue)

            CreateHtmlFields(fromValue, toValue)
            CreateFlyoverFields(fromValue, toValue)
            CreateTabTextFields(fromValue, toValue)

            CreateMarkerSizeFields(fromValue, toValue)
            CreateMarkerIdFields(fromValue, toValue)
            CreateMarkerColorFields(fromValue, toValue)
            CreateMarkerCustomFields(fromValue, toValue)
        End If
    End Sub

    Private Sub CreateAddressFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.Address, "Addr", SEQUELColumnListAdaptor.GetObject)
    End Sub

    Private Sub CreateLatitudeFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.Latitude, "Lat", SEQUELColumnListAdaptor.GetObject)
    End Sub

    Private Sub CreateLongitudeFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.Longitude, "Lng", SEQUELColumnListAdaptor.GetObject)
    End Sub

    Private Sub CreateHtmlFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        ' Balloon HTML is parsed with the HTML keyword adaptor; every other text option uses the
        ' plain column adaptor.
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.BalloonHtml, "Text", SEQUELColumnListHtmlAdaptor.GetObject)
    End Sub

    Private Sub CreateFlyoverFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.FlyoverText, "Label", SEQUELColumnListAdaptor.GetObject)
    End Sub

    Private Sub CreateTabTextFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        AddMergedColumn(fromWizard, toViewInfo, fromWizard.TabText, "Tab", SEQUELColumnListAdaptor.GetObject)
    End Sub

    Private Sub CreateMarkerSizeFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        Dim brokenSelectColumn As ISelectClauseInformation
        Dim caseList As IList(Of ICaseCondition)

        ' FindField resolves the chosen field name against the original view; the case builder
        ' receives the result as the column the conditions test.
        brokenSelectColumn = FieldTextParser.FindField(fromWizard.OriginalView, fromWizard.MarkerSizeField)
        caseList = fromWizard.MarkerSizeList.GetConditionList
        ' GetConditionList always returns a new list, so this check always passes and the marker
        ' column is added even with no conditions. The case builder's output for an empty list
        ' decides that column's text. The other three marker methods behave the same way.
        If caseList IsNot Nothing Then
            CreateCaseField(fromWizard, toViewInfo, brokenSelectColumn, caseList, "Size")
        End If
    End Sub

    Private Sub CreateMarkerIdFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        Dim brokenSelectColumn As ISelectClauseInformation
        Dim caseList As IList(Of ICaseCondition)

        brokenSelectColumn = FieldTextParser.FindField(fromWizard.OriginalView, fromWizard.MarkerIdField)
        caseList = fromWizard.MarkerIdList.GetConditionList
        If caseList IsNot Nothing Then
            CreateCaseField(fromWizard, toViewInfo, brokenSelectColumn, caseList, "ID")
        End If
    End Sub

    Private Sub CreateMarkerColorFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        Dim brokenSelectColumn As ISelectClauseInformation
        Dim caseList As IList(Of ICaseCondition)

        brokenSelectColumn = FieldTextParser.FindField(fromWizard.OriginalView, fromWizard.MarkerColorField)
        caseList = fromWizard.MarkerColorList.GetConditionList
        If caseList IsNot Nothing Then
            CreateCaseField(fromWizard, toViewInfo, brokenSelectColumn, caseList, "Color")
        End If
    End Sub

    Private Sub CreateMarkerCustomFields(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation)
        Dim brokenSelectColumn As ISelectClauseInformation
        Dim caseList As IList(Of ICaseCondition)

        brokenSelectColumn = FieldTextParser.FindField(fromWizard.OriginalView, fromWizard.MarkerCustomField)
        caseList = fromWizard.MarkerCustomList.GetConditionList
        If caseList IsNot Nothing Then
            CreateCaseField(fromWizard, toViewInfo, brokenSelectColumn, caseList, "Custom")
        End If
    End Sub

    Private Sub CreateCaseField(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation, ByVal selectColumn As ISelectClauseInformation, ByVal caseList As IList(Of ICaseCondition), ByVal fieldName As String)
        Dim derivedText As String
        Dim columnInfo As ISelectClauseInformation

        ' Builds the case expression from the tested column and the conditions in list order.
        derivedText = _caseBuilder.GetCaseStatement(selectColumn, caseList)
        ' A new select clause for the original view carries the case text as a derived column
        ' under the given alias.
        columnInfo = iSeries.ClauseFactory.GetSelectClauseInformation(fromWizard.OriginalView)
        columnInfo.Derived = derivedText
        columnInfo.FieldAlias = fieldName
        toViewInfo.ViewColumns.Add(columnInfo)
    End Sub

    Private Sub AddMergedColumn(ByVal fromWizard As WizardData, ByVal toViewInfo As Builders.IViewInformation, ByVal mergeText As String, ByVal fieldAlias As String, ByVal keywordAdaptor As Common.Controls.IDragAndDropAdaptor)
        Dim selectInfo As ISelectClauseInformation
        Dim textValue As String
        Dim mergedInfo As MergeInformation

        ' Created up front for the two derived branches; the last branch replaces it with the
        ' adaptor's column info.
        selectInfo = ClauseFactory.GetSelectClauseInformation(fromWizard.OriginalView)

        'Parse
        mergedInfo = New MergeInformation
        ' ParseMergeText fills mergedInfo with HasField, HasFunction and ClauseCount, which
        ' together choose one of the three outputs below.
        textValue = FieldTextParser.ParseMergeText(fromWizard.OriginalView, mergeText, keywordAdaptor, mergedInfo)
        ' Several clauses containing a field on the *SEQUEL database are joined with CAT, so a
        ' parsed text T becomes the derived expression CAT(T).
        If mergedInfo.HasField AndAlso mergedInfo.ClauseCount > 1 AndAlso fromWizard.OriginalView.DataBase = "*SEQUEL" Then
            selectInfo.Derived = String.Format(My.Application.Culture, "CAT({0})", textValue)
        ElseIf (Not mergedInfo.HasField) OrElse (mergedInfo.HasField AndAlso mergedInfo.HasFunction) OrElse mergedInfo.ClauseCount > 1 Then
            selectInfo.Derived = textValue
        Else
            ' The only remaining case is a field with no function and at most one clause, so the
            ' column comes from the format adaptor rather than a derived expression.
            selectInfo = _columnFormatAdaptor.GetColumnInfo(textValue)
        End If

        ' The alias is set after the branch so it also lands on the object returned by the
        ' adaptor.
        selectInfo.FieldAlias = fieldAlias
        toViewInfo.ViewColumns.Add(selectInfo)
    End Sub
End Class
