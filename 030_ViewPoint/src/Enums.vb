''' <summary>
''' Status bar panes of the viewer that UpdateStatus writes to.
''' </summary>
Public Enum SeverityConstants As Short
    Status = 1
    Information = 3
End Enum

''' <summary>
''' Help topic opened by the viewer's Help > Contents.
''' </summary>
Public Enum VPTreeViewEnum
    View = 1
End Enum

''' <summary>
''' Help topics opened from the client report viewer.
''' </summary>
Public Enum Enum_Help
    vpHelpContents = 1
    frmPrintPC = 3583
End Enum

''' <summary>
''' What SEQUELobject.LoadClientReportDef returns: 2 when the report came through the download
''' command, 1 when it came through the data queues as a dBase file.
''' </summary>
Public Enum ReportTypes
    CRO_NOT_FOUND = 0
    DBF = 1
    CRO_REPORT = 2
End Enum

''' <summary>
''' frmExplorer.ExtendedObjectInfoLevel: 0 when only view columns are shown in the object list.
''' </summary>
Public Enum ExtendedObjInfoLevel As Short
    Basic = 0
End Enum
