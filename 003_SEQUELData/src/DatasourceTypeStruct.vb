Option Strict On
Option Explicit On
''' <summary>
''' Carried in ListDatasourceStruct.type, where it decides placement in the UI tree.
''' </summary>
Public Structure DatasourceTypeStruct
    ':: System (datasource table DB) ids of any datasource table types loaded 
    Public id As Integer
    ' ID of the datasource type
    Public name As String
    ' SEQUEL-assigned datasource type  name
End Structure
