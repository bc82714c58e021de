Module Common
    ''' <summary>
    ''' Stack trace information that can be written to the log at any time
    ''' </summary>     
    Public stackTrace As System.Diagnostics.StackTrace
    Public errorLine As String = "0"

    ''' <summary>
    ''' If true, we are currently running within a Repository Application
    ''' </summary>
    ''' <remarks>This flag determines behavior for locking updates in Repository applications,
    ''' as well as protection behavior in the ViewDisplayHandler</remarks>
    Private _repoModeFlag As Boolean?
    Public ReadOnly Property RepoModeFlag As Boolean
        Get
            ' Read once and cached for the add-in's lifetime, so later registry changes are
            ' not seen.
            If _repoModeFlag Is Nothing Then
                'Initialize 1st time
                _repoModeFlag = False
                ' A missing key makes OpenSubKey return Nothing, and the resulting exception
                ' is caught below.
                Try
                    'Check the registry 1st - for a DWORD Value of 1
                    Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
                        Dim rm = CStr(key.GetValue("RepositoryMode"))
                        ' A missing or empty value means False; a DWORD 1 arrives as "1", which
                        ' CBool turns into True.
                        If rm Is Nothing Or rm = String.Empty Then rm = "False"
                        _repoModeFlag = CBool(rm)
                    End Using
                Catch ex As Exception
                    TraceLog.DebugPrint("ERROR: Repository Registry Key value, could not get RepositoryMode Flag", True, Nothing)
                End Try
            End If
            Return _repoModeFlag.Value
        End Get
    End Property

    ''' <summary>
    ''' Global reference to the current Excel application
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property App() As Microsoft.Office.Interop.Excel.Application
        Get
            Return Globals.ThisAddIn.Application
        End Get
    End Property

    ''' <summary>
    ''' Global reference to the current Excel workbook
    ''' </summary>
    ''' <remarks>Deprecated. Please use .Application.App.ActiveWorkbook instead.</remarks>
    Public ReadOnly Property Workbook() As Microsoft.Office.Interop.Excel.Workbook
        Get
            Return Common.App.ActiveWorkbook
        End Get
    End Property

    ''' <summary>
    ''' Global reference to the current ViewDisplayHandler
    ''' </summary>
    Public ReadOnly Property ViewDisplayHandler() As ViewDisplayHandlerClass
        Get
            Return ViewDisplayHandlerClass.GetInstance()
        End Get
    End Property

    ''' <summary>
    ''' Global store for whether the current Viewpoint Connection Information is defined for references
    ''' </summary>
    Public ViewpointReferencesDefined As Boolean

    ''' <summary>
    ''' Common XmlDataManager for the workbook
    ''' </summary>
    ''' <remarks>
    ''' originally developed to encapsulate XmlDataManager, but should remove need for having/using extension class for one.
    ''' </remarks>
    Public XmlDataManager As XmlDataManagerClass

    Public Function ExcelWindow() As IWin32Window
        ' Wraps Excel's main window handle so message boxes and dialogs can be owned by Excel.
        Return New WindowWrapper(Common.App.Hwnd)
    End Function

    Public Class WindowWrapper
        Implements IWin32Window

        Public Sub New(ByVal handle As IntPtr)
            _hwnd = handle
        End Sub

        Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
            Get
                Return _hwnd
            End Get
        End Property

        Private _hwnd As IntPtr

    End Class


    ''' <summary>
    ''' Determine whether the user is in the middle of entering/editing a cell's content
    ''' </summary>
    ''' <returns></returns>
    Public Function UserIsEditingCells() As Boolean
        ' With Interactive already off no cell can be in edit mode, and returning here keeps
        ' the toggle below from switching Interactive on.
        If Common.App.Interactive = False Then Return False

        Try
            'To figure out if the user has a cell in edit mode, toggle Application.Interactive
            'If user has cell in edit mode, then the App._interactive is true, but setting it false will exit the cell's edit mode, and therefore needs to be set back to true.
            'If the App._interactive is false already, then setting it to true will prevent being in edit mode, and therefore doesn't need to set it back to false
            'No other method has been found to check if the user IS editing cell content
            Common.App.Interactive = False
            Common.App.Interactive = True
        Catch
            ' Any failure to toggle Interactive is taken to mean a cell is being edited.
            Return True
        End Try
        Return False
    End Function

    Public Sub ShowWarning(ByVal msg As String)
        MessageBox.Show(ExcelWindow(), msg, "Viewpoint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Function FixAddress(ByVal address As String) As String
        ' Example: "=My Sheet!A1" becomes "'My Sheet'!A1". Input without exactly one "!" is
        ' returned with only the leading "=" removed.
        address = address.TrimStart(New Char() {"="c})

        Dim sheetAndAddress = address.Split(New Char() {"!"c})
        If sheetAndAddress.Length = 2 Then
            Dim sheetName = FixSheetName(sheetAndAddress(0))
            Dim sheetAddress = sheetAndAddress(1)
            Return String.Format("{0}!{1}", sheetName, sheetAddress)
        End If

        Return address
    End Function

    Private Function FixSheetName(ByVal sheetName As String) As String
        ' Names already in quotes are returned untouched so their apostrophes are not doubled
        ' again.
        If sheetName.StartsWith("'") AndAlso sheetName.EndsWith("'") Then Return sheetName

        'double any single quotes in the name
        sheetName = sheetName.Replace("'", "''")

        'check if the name requires quoting...
        Dim pattern = "[\s!@#$%^&*()+{}\|:;,\<\>\.\-]|'+"
        Dim rgx As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex(pattern)
        ' Any apostrophe matches the pattern, so "Bob's" always becomes "'Bob''s'".
        If rgx.IsMatch(sheetName) Then
            Return "'" & sheetName & "'"
        Else
            Return sheetName
        End If
    End Function

End Module
