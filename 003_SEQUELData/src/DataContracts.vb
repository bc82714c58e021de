#Region "Catalog Data Contract Classes"
''' <summary>
''' Fields only, with no checks, so any field may be left unset. The date fields are strings, not
''' Date values.
''' </summary>
Public Class FolderContentStruct
    Public text As String
    Public id As String
    Public cls As String
    Public leaf As Boolean

    Public created As String
    Public lastModified As String
    Public lastAccessed As String
    Public success As Boolean
    Public errorCode As Integer
    Public joblog As String
End Class

''' <summary>
''' Fields only. Unlike FolderContentStruct, createDate is a Date, and the three Repository fields
''' sit beside the library and object names.
''' </summary>
Public Class GalrinorFileStruct
    Public success As Boolean
    Public system As String
    Public server As String
    Public [lib] As String
    Public obj As String
    Public type As String
    Public viewType As String
    Public text As String
    Public createDate As Date
    Public datasourceinfo As DataSourceStruct
    Public permission As PermissionStruct

    ' Added to store repository file information
    Public RepositoryName As String         ' RepositoryName - name of the repository in the repository
    Public RepositoryFilePath As String     ' RepositoryFilePath - the full path of the file within the repository
    Public RepositoryFileName As String     ' RepositoryFileName - name of the file (__rfs*.galrinor in this case)
End Class

#End Region
