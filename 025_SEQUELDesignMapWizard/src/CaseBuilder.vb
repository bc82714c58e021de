' Contracts that turn a selected field and a list of conditions into CASE statement text.
Imports SEQUEL.Data
Imports SEQUEL.iSeries

Public Interface ICaseBuilder
    Function GetCaseStatement(ByVal field As ISelectClauseInformation, ByVal conditions As Generic.IList(Of ICaseCondition)) As String


End Interface
''' <summary>
''' Each condition pairs a comparison and its values with a result.
''' </summary>
Public Interface ICaseCondition

    Property Condition() As SEQUEL.Design.Map.Wizard.Condition
    Property Values() As String
    Property Result() As String

End Interface
