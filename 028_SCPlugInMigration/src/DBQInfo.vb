Imports Microsoft.Win32

''' <summary>
''' What is known of the ShowCase query (.dbq) being migrated: the breadcrumbs its earlier migration to a Viewpoint
''' view left (system, library and view; repository name, folder and file), which selectView offers as the view to
''' pick, and the repository and JDE values createXML writes for it.
''' </summary>
Public Class DBQInfo
    Public Shared dbqHostName As String
    Public Shared dbqLib As String
    Public Shared dbqObjName As String
    Public Shared dbqRepoName As String
    Public Shared dbqRepoPath As String
    Public Shared dbqRepoFile As String
    Public Shared dbqIsJDE As Boolean

    Private Const BreadCrumbsKey As String = "SOFTWARE\SEQUEL ViewPoint\ShowCase Migration\"

    ''' <summary>
    ''' Reads the breadcrumbs of one query, the values HostName, Library, ObjectName, RepoName, RepoPath and RepoFile
    ''' under HKEY_CURRENT_USER\SOFTWARE\SEQUEL ViewPoint\ShowCase Migration\(query name). A query without them leaves
    ''' every value empty; the JDE flag starts False for each query.
    ''' </summary>
    Public Sub getBreadCrumbs(ByVal dbqName As String)
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(BreadCrumbsKey & dbqName, False)
            dbqHostName = ReadValue(key, "HostName")
            dbqLib = ReadValue(key, "Library")
            dbqObjName = ReadValue(key, "ObjectName")
            dbqRepoName = ReadValue(key, "RepoName")
            dbqRepoPath = ReadValue(key, "RepoPath")
            dbqRepoFile = ReadValue(key, "RepoFile")
        End Using
        dbqIsJDE = False
    End Sub

    Private Shared Function ReadValue(ByVal key As RegistryKey, ByVal name As String) As String
        If key Is Nothing Then Return String.Empty
        Return CStr(key.GetValue(name, String.Empty))
    End Function
End Class
