Namespace SEQUEL.TemplateWizard
''' <summary>
''' Grid column of filter test values: its cells hold the value as text and are edited with
''' ctlFilterTestValue, which offers the literal/variable/column drop-down.
''' </summary>
Public Class FilterTestValueColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New FilterTestValueCell)
    End Sub
End Class

Public Class FilterTestValueCell
    Inherits DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(ctlFilterTestValue)
        End Get
    End Property
End Class
End Namespace
