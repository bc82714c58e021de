Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' The registry entries that make a COM-visible UserControl (a ComClass) an ActiveX control a
''' host can embed, written under HKEY_CLASSES_ROOT\CLSID\{class id} when the assembly is
''' registered for COM, removed when it is unregistered.
''' </summary>
Public NotInheritable Class ComRegistration

    ' OLEMISC_RECOMPOSEONRESIZE Or OLEMISC_INSIDEOUT Or OLEMISC_ACTIVATEWHENVISIBLE Or OLEMISC_SETCLIENTSITEFIRST
    Private Const MiscStatus As Integer = &H1 Or &H80 Or &H100 Or &H20000

    Private Sub New()
    End Sub

    Private Shared Function ClassKeyName(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B")
    End Function

    Public Shared Sub RegisterControl(ByVal t As Type)
        Using classKey As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClassKeyName(t))
            classKey.CreateSubKey("Control").Close()
            Using key As RegistryKey = classKey.CreateSubKey("MiscStatus")
                key.SetValue("", MiscStatus.ToString())
            End Using
            Using key As RegistryKey = classKey.CreateSubKey("Version")
                Dim version As Version = t.Assembly.GetName().Version
                key.SetValue("", version.Major & "." & version.Minor)
            End Using
            ' Registration (regasm) runs on Windows; Mono has no type library GUIDs.
            Using key As RegistryKey = classKey.CreateSubKey("TypeLib")
                key.SetValue("", Marshal.GetTypeLibGuidForAssembly(t.Assembly).ToString("B"))
            End Using
        End Using
    End Sub

    Public Shared Sub UnregisterControl(ByVal t As Type)
        Using classKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassKeyName(t), True)
            If classKey Is Nothing Then Exit Sub
            For Each name As String In New String() {"Control", "MiscStatus", "TypeLib", "Version"}
                classKey.DeleteSubKeyTree(name, False)
            Next
        End Using
    End Sub
End Class
