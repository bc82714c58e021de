Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Namespace Global.SEQUEL.Common.Images

    ''' <summary>
    ''' One image list of file icons shared by the list views that show PC and IFS files: a folder
    ''' icon and one icon per file extension, with the type name Windows gives the extension.
    ''' </summary>
    Public NotInheritable Class SystemImageListManager

        Private Shared ReadOnly smallImages As New ImageList With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
        Private Shared ReadOnly largeImages As New ImageList With {.ImageSize = New Size(32, 32), .ColorDepth = ColorDepth.Depth32Bit}
        Private Shared ReadOnly iconIndexes As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        ''' <summary>Shows the shared small (or large) icons in the list view.</summary>
        Public Shared Sub SetListViewImageList(ByVal listView As ListView, ByVal largeIcons As Boolean, ByVal forceUpdate As Boolean)
            If largeIcons Then
                If forceUpdate OrElse listView.LargeImageList IsNot largeImages Then listView.LargeImageList = largeImages
            Else
                If forceUpdate OrElse listView.SmallImageList IsNot smallImages Then listView.SmallImageList = smallImages
            End If
        End Sub

        Public Shared ReadOnly Property GetFolderIconIndex() As Integer
            Get
                Return IconIndex("\", SystemIcons.WinLogo)
            End Get
        End Property

        ''' <summary>Index of the icon for the file's extension; typeName receives the type's name, e.g. "TXT File".</summary>
        Public Shared Function GetIconIndex(ByVal fileName As String, ByRef typeName As String) As Integer
            Dim extension As String = IO.Path.GetExtension(fileName)
            typeName = FileTypeName(extension)
            Return IconIndex(extension, SystemIcons.Application)
        End Function

        Private Shared Function IconIndex(ByVal key As String, ByVal icon As Icon) As Integer
            SyncLock iconIndexes
                Dim index As Integer
                If Not iconIndexes.TryGetValue(key, index) Then
                    index = smallImages.Images.Count
                    smallImages.Images.Add(icon)
                    largeImages.Images.Add(icon)
                    iconIndexes.Add(key, index)
                End If
                Return index
            End SyncLock
        End Function

        Private Shared Function FileTypeName(ByVal extension As String) As String
            If extension = "" Then Return "File"
            Try
                Dim progId As Object = Registry.ClassesRoot.OpenSubKey(extension)?.GetValue("")
                If progId IsNot Nothing Then
                    Dim name As Object = Registry.ClassesRoot.OpenSubKey(CStr(progId))?.GetValue("")
                    If name IsNot Nothing AndAlso CStr(name) <> "" Then Return CStr(name)
                End If
            Catch ex As Exception
            End Try
            Return UCase(Mid(extension, 2)) & " File"
        End Function

    End Class

End Namespace
