Namespace SEQUEL.Data.DrillDown
''' <summary>
''' Carries a view built by RegroupFacade, with the display options the viewer passes on to
''' DisplaySEQUELobject. Options left unset keep their defaults.
''' </summary>
Public Class DisplayObjectEventArgs
    Inherits EventArgs

    Public Property NewSEQUELobject As SEQUELobject
    Public Property OptFile As Boolean
    Public Property HideDataView As Boolean
    Public Property InBatch As Boolean
    Public Property SkipBatchDialog As Boolean
    Public Property SaveVars As Boolean
    Public Property GraphColumn As Short
    Public Property GraphColCnt As Short
    Public Property FromDesign As Boolean
    Public Property RegroupView As Boolean
    Public Property DisplayInAlt As Boolean
End Class
End Namespace
