' Shared state for the template wizard: the wizard instance, whose events module code can handle
' through WithEvents, the base view field list and the template list. PageEnum numbers the wizard
' pages in order, with Start at -1 before Initialize.
Namespace SEQUEL.TemplateWizard
Module modController
    Friend WithEvents wizCls As clsTemplateWizard

    Friend baseViewFieldsList As New List(Of view_field)

    ''' <summary>
    ''' Declared without New, so it stays Nothing until it is assigned, unlike baseViewFieldsList.
    ''' </summary>
    Friend templateList As List(Of struct_template)

    Private Enum StepDirection As Integer
        Back = -1
        Forward = 1
    End Enum

    Friend Enum PageEnum As Integer
        Start = -1
        Initialize = 0
        SelectTemplateHost = 1
        SelectTemplateRepo = 2
        SelectColumns = 3
        Filters = 4
        OrderBy = 5
        Finish = 6
    End Enum

    ''' <summary>
    ''' SEQUELconnection.AssistanceLevel (the user default AstLvl): 9 offers no Blank View entry.
    ''' </summary>
    Friend Enum enum_AssistanceLevel As Integer
        Level9_NoWizard = 9
    End Enum

    ''' <summary>
    ''' Despite its name this is a class, so instances are shared by reference.
    ''' </summary>
    Friend Class struct_template
        Public IsFolder As Boolean
        Public repoFolder As String
        Public repoFileName As String
        Public UserspaceLibrary As String
        Public UserspaceName As String
        Public description As String
        Public selected As Boolean
    End Class
End Module
End Namespace
