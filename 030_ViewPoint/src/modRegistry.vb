' Stores and reads per-user application settings in the current user's registry hive. It uses
' three kinds of key: a shared General key for window, font, grid, join and report options; one
' subkey per host system for its defaults and recent-object list; and per-server, per-repository
' subkeys for repository recents. CheckViewpointGeneralRegKey has to create the application and
' General keys first, because the other routines open those keys directly, and the savers only log
' a failure when a key is missing. Settings are written as text, and Option Strict Off lets the
' readers turn that text into Booleans, Shorts and Integers implicitly, with most readers falling
' back to a fixed default when the key, the value or the conversion fails. The recent list is a
' string of single letters in MRUList, newest first, each letter naming a value that holds
' carriage-return separated fields; SaveRecent, RemoveRecent, GetRecentObjectsArray and
' TrimRecentListQty edit that string and those values together.
Option Strict Off
Option Explicit On
Imports SEQUEL.Data
Imports Microsoft.Win32
Module modRegistry

    'check the registry key Hkey_Current_User\Software\SEQUEL ViewPoint
    Public Function GetSwsUrl() As String

        Dim strResult As String


        strResult = ""

        Try
            ' Opening General read-only yields Nothing when the key is absent, so the chained
            ' GetValue throws and the catch logs it; an existing key without SWS_URL returns
            ' Nothing instead. Both cases end at the marker text "MISSING" below, so callers never
            ' receive Nothing or an empty string from here.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("SWS_URL")

            If strResult IsNot Nothing Then
                Return strResult
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetSwsUrl failed: " & ex.Message.ToString)
        End Try
        Return "MISSING"

    End Function

    ''' <summary>
    ''' Writes the URL into the General key opened for writing; if CheckViewpointGeneralRegKey has
    ''' not created that key yet, OpenSubKey returns Nothing, the call throws, and the failure is
    ''' only logged, so nothing is saved.
    ''' </summary>
    Public Sub SaveSwsUrl(SwsUrl As String)
        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("SWS_URL", SwsUrl)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveSwsUrl failed")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the application key under HKCU\SOFTWARE and its General subkey when either is
    ''' missing, leaving existing values alone. Run it before the General getters and savers, which
    ''' open those keys directly and fall back to defaults, or silently skip the write, when the
    ''' keys do not exist.
    ''' </summary>
    Public Sub CheckViewpointGeneralRegKey()

        Dim HKLM As RegistryKey
        Dim SoftwareKey As RegistryKey

        Try
            HKLM = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            ' OpenSubKey returns Nothing rather than throwing when the subkey is absent, which is
            ' what the Nothing test below relies on.
            SoftwareKey = HKLM.OpenSubKey("SEQUEL ViewPoint", True)
            If SoftwareKey Is Nothing Then
                SoftwareKey = HKLM.CreateSubKey("SEQUEL ViewPoint")
            End If
            ' CreateSubKey on an existing key would simply open it, so this test only avoids an
            ' extra call; any access failure lands in the catch and is logged as two lines.
            If SoftwareKey.OpenSubKey("General", True) Is Nothing Then
                SoftwareKey.CreateSubKey("General")
            End If

        Catch ex As Exception
            DebugPrint("Error encountered creating Registry keys for Viewpoint")
            DebugPrint(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads LastFolder from the per-system subkey through GetSysDftString, so an unknown system, a
    ''' missing value or any registry error comes back as an empty string rather than Nothing.
    ''' </summary>
    Public Function getLastIFSfolder(ByRef SystemName As String) As String
        getLastIFSfolder = GetSysDftString(SystemName, "LastFolder")
    End Function

    ''' <summary>
    ''' Writes LastFolder into the subkey named after the system; that subkey must already exist,
    ''' because OpenSubKey does not create it and a Nothing result only leads to a logged failure.
    ''' </summary>
    Public Sub saveLastIFSfolder(ByRef SystemName As String, ByRef LibraryName As String)
        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, True).SetValue("LastFolder", LibraryName)
        Catch ex As Exception
            DebugPrint("modRegistry_saveLastIFSfolder failed")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the host-access client's version data from the local-machine hive. It returns version,
    ''' release, modification, fix level and name through the ByRef parameters and sets the
    ''' module-wide gbClientAccessLevelOK flag. The flag is set True once the values are read and is
    ''' cleared by the version checks below or by any exception.
    ''' </summary>
    Public Sub GetClientAccessFixLevel(Optional ByRef VRM As String = "", Optional ByRef FixLevel As String = "", Optional ByRef caName As String = "")

        Dim Version, Release, Modification, ProductId As String
        Dim RegKey As Microsoft.Win32.RegistryKey

        Version = ""
        Release = ""
        Modification = ""
        Try
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\IBM\Client Access\CurrentVersion")
            FixLevel = RegKey.GetValue("CurrentFixLevel")
            Version = RegKey.GetValue("Version")
            Release = RegKey.GetValue("Release")
            Modification = RegKey.GetValue("ModificationLevel")
            ProductId = RegKey.GetValue("ProductId")
            caName = RegKey.GetValue("Name")
            RegKey.Close()
            ' VRM joins the three parts with dots; for example version 5, release 4, modification
            ' 0 gives "5.4.0".
            VRM = Version & "." & Release & "." & Modification
            gbClientAccessLevelOK = True
            ' An install that reports the one product id tested here skips every version check and
            ' keeps the flag True.
            If ProductId <> "5733-XJ1" Then
                ' This compares strings, not numbers: "5.2.0" sorts before "5.3.0" and clears the
                ' flag, while "5.3.0" and "5.4.0" pass on to the fix-level checks.
                If VRM < "5.3.0" Then
                    gbClientAccessLevelOK = False
                    Exit Sub
                End If

                ' Only the three version and release pairs below have a minimum fix level. Any
                ' other combination that passed the VRM test keeps the flag True. Fix levels are
                ' also compared as strings, so a fix id that sorts lower than the minimum clears
                ' the flag.
                If Version = "5" And Release = "3" Then
                    ' At least SI30707
                    If FixLevel < "SI30707" Then
                        gbClientAccessLevelOK = False
                    End If
                ElseIf Version = "5" And Release = "4" Then
                    ' At least SI31388
                    If FixLevel < "SI31388" Then
                        gbClientAccessLevelOK = False
                    End If
                ElseIf Version = "6" And Release = "1" Then
                    ' At least SI32504
                    If FixLevel < "SI32504" Then
                        gbClientAccessLevelOK = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure counts as an unacceptable level, including a missing key that leaves
            ' RegKey Nothing. ByRef outputs that were already assigned before the failure keep
            ' their values.
            gbClientAccessLevelOK = False
            DebugPrint("modRegistry_GetClientAccessFixLevel error: " & ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the module-wide ClientAccessVersion to the numeric value of Version; Val reads leading
    ''' digits, so "5" gives 5. A missing value becomes an empty string and gives 0 through Val, and
    ''' a missing key throws and also sets 0.
    ''' </summary>
    Public Sub GetClientAccessVersion()
        Dim RegKey As RegistryKey
        Try
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\IBM\Client Access\CurrentVersion")
            ClientAccessVersion = Val(CStr(RegKey.GetValue("Version")))
        Catch ex As Exception
            ClientAccessVersion = 0
            DebugPrint("modRegistry_GetClientAccessVersion failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the per-system CustomLibl value with surrounding blanks removed; GetSysDftString
    ''' returns a string on every path, so Trim always has text to work on.
    ''' </summary>
    Public Function GetCustomLibl(ByRef Sys As String) As String
        GetCustomLibl = GetSysDftString(Sys, "CustomLibl").Trim()
    End Function

    Public Function GetDefaultSystem() As String
        Dim DefSys As String

        DefSys = ""
        Try
            ' The shared registry helper is tried first. If it throws or returns an empty value,
            ' the active connections' default system is used instead and written back through
            ' SaveDefaultSystem when it is non-empty, so the next call finds it there. The result
            ' is upper-cased, so "prod1" comes back as "PROD1".
            DefSys = SEQUEL.Common.Utilities.RegistrySettings.GetDefaultSystem()
        Catch ex As Exception
            DebugPrint("modRegistry_GetDefaultSystem failed")
            DefSys = Nothing
        End Try

        ' In VB a Nothing string equals an empty one, so this branch runs both when the helper
        ' failed and when it returned an empty name.
        If DefSys = Nothing Then
            DefSys = ActiveConnections.DefaultSystem
            If Len(DefSys) > 0 Then SaveDefaultSystem(DefSys)
        End If

        Return DefSys.ToUpper()

    End Function

    Public Function GetDesignSplitter() As Short

        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("DesignSplitter")
        Catch ex As Exception
            DebugPrint("modRegistry_GetDesignSplitter failed")
        End Try
        ' The Short function result stays 0 when the value is missing, empty or unreadable;
        ' otherwise Val takes the leading number, so "250" gives 250.
        If Len(strResult) > 0 Then
            GetDesignSplitter = Val(strResult)
        End If

    End Function

    Public Function GetDesignTab() As Short

        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("DesignTab")
        Catch ex As Exception
            strResult = ""
            DebugPrint("modRegistry_GetDesignTab failed: " & ex.Message.ToString)
        End Try
        ' As in GetDesignSplitter, an absent value leaves the result at 0; SaveDesignTab writes
        ' only 0 or 1 here.
        If Len(strResult) > 0 Then
            GetDesignTab = Val(strResult)
        End If

    End Function

    Public Function GetExplorerShowObjectProps() As String

        Dim strResult As String

        strResult = ""

        Try
            ' A missing value returns Nothing rather than the preset empty string, because
            ' GetValue's Nothing overwrites strResult; only a missing key, which throws, leaves
            ' the empty string.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ShowExistingObjectProperties")
        Catch ex As Exception
            DebugPrint("modRegistry_GetExplorerShowObjectProps failed: " & ex.Message.ToString)
        End Try
        Return strResult

    End Function

    Public Function GetExplorerShowRecentProps() As String

        Dim strResult As String

        strResult = ""

        Try
            ' Same behaviour as GetExplorerShowObjectProps: Nothing for a missing value, and an
            ' empty string for a missing key.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ShowRecentObjectProperties")
        Catch ex As Exception
            DebugPrint("modRegistry_GetExplorerShowRecentProps failed: " & ex.Message.ToString)
        End Try
        Return strResult

    End Function

    Public Function GetExplorerTreeSize() As Integer

        Dim strResult As Integer

        strResult = 0

        Try
            ' The value is converted to text and then implicitly to the Integer result. An absent
            ' value becomes an empty string whose conversion throws, and non-numeric text throws
            ' as well, so both end at the preset 0.
            strResult = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ExplorerTreeSize"))
        Catch ex As Exception
            DebugPrint("modRegistry_GetExplorerTreeSize failed: " & ex.Message.ToString)
        End Try
        Return strResult

    End Function

    Public Function GetFileQualifier() As Short

        Dim strResult As String

        strResult = ""
        Dim iQual As Short

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("FileQualifier")
        Catch ex As Exception
            DebugPrint("modRegistry_GetFileQualifier failed: " & ex.Message.ToString)
        End Try
        ' A missing value and the stored value 3 both map to 1, matching SaveFileQualifier, which
        ' also writes 1 when given 3. Any other text goes through Val, so "2" gives 2 and text
        ' with no leading number gives 0.
        If strResult = Nothing Or strResult = "3" Then
            iQual = 1
        Else
            iQual = Val(strResult)
        End If

        GetFileQualifier = iQual

    End Function

    Public Function GetRepoMode() As Boolean

        Dim boolResult As Boolean
        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("RepositoryMode")
            ' Stored "True" or "False" converts implicitly to Boolean. A missing value, a missing
            ' key or text that cannot convert all leave the default False.
            If Not strResult Is Nothing Then boolResult = strResult
        Catch ex As Exception
            DebugPrint("modRegistry_GetRepoMode failed: " & ex.Message.ToString)
        End Try

        Return boolResult

    End Function

    Public Function GetLargeIcons() As Boolean
        Dim boolResult As Boolean

        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("LargeIcons")
            ' Return (0) converts to False, so a missing value means the flag is off; text that
            ' cannot convert throws and also ends at False.
            If strResult Is Nothing Then Return (0)
            boolResult = strResult
        Catch ex As Exception
            DebugPrint("modRegistry_GetLargeIcons failed: " & ex.Message.ToString)
        End Try

        Return boolResult

    End Function

    Public Function GetLastSaveAsType(ByRef RegKey As String) As String

        Dim strResult As String

        strResult = ""

        Try
            ' RegKey is a value name inside General, not a key path; the caller picks which value
            ' to read, matching the name it gave SaveLastSaveAsType.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue(RegKey)
        Catch ex As Exception
            DebugPrint("modRegistry_GetLastSaveAsType failed")
        End Try
        Return strResult

    End Function

    Public Function getMaxRptPages() As Short

        Dim strResult As String
        Dim rptPages As Short

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("MaxRptPages")
            ' A missing value leaves strResult Nothing, so Length throws and the catch supplies
            ' 50, the same as an empty value. Otherwise Val takes the leading number, so "120"
            ' gives 120.
            If strResult.Length = 0 Then
                rptPages = 50
            Else
                rptPages = Val(strResult)
            End If
        Catch ex As Exception
            rptPages = 50
        End Try

        Return rptPages

    End Function
    Public Function GetEnsureJoin() As Boolean

        Dim bval As Boolean
        Try
            ' CStr turns a missing value into an empty string, which cannot convert to Boolean, so
            ' the catch returns True. A missing General key also ends at True; only stored text
            ' such as "False" gives False.
            bval = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("EnsureJoin"))
            Return bval
        Catch ex As Exception
            DebugPrint("modRegistry_GetEnsureJoin failed")
            Return True
        End Try
    End Function

    Public Function GetAutoJoin() As Boolean

        Dim bval As Boolean
        Try
            ' Same conversion and the same True fallback as GetEnsureJoin.
            bval = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("AutoJoin"))
            Return bval
        Catch ex As Exception
            DebugPrint("modRegistry_GetAutoJoin failed")
            Return True
        End Try
    End Function

    Public Function GetMessageEmail() As String

        Dim strResult As String
        strResult = ""
        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("Email")
        Catch ex As Exception
            DebugPrint("modRegistry_GetMessageEmail failed")
        End Try
        Return strResult

    End Function

    Public Function GetMRUlist(ByRef SystemName As String) As String

        Dim strResult As String

        strResult = ""
        Try
            ' Reads the letter string that orders one system's recent list, newest first; "cab"
            ' means value c is the newest entry. Using closes the key. A missing system subkey
            ' leaves key Nothing, so GetValue throws and the empty string is returned.
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, False)
                strResult = key.GetValue("MRUList")
            End Using
        Catch ex As Exception
            DebugPrint("modRegistry_GetMRUlist failed")
        End Try
        Return strResult

    End Function

    Public Function GetMRUlistRepo(ByRef tmpKey As String) As String
        Dim strResult As String

        strResult = ""
        Try
            ' tmpKey is a full path under HKCU, such as the per-repository key built in
            ' SaveRecent, rather than a system name.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(tmpKey, False).GetValue("MRUList")
        Catch ex As Exception
            DebugPrint("modRegistry_GetMRUlistRepo failed")
        End Try
        Return strResult
    End Function

    Public Function GetPhysicalOnlyFlag() As Boolean

        Dim strResult As String
        Dim blPhysicalOnly As Boolean

        strResult = ""
        blPhysicalOnly = True
        Try
            ' Unlike most Boolean readers here, the default is True: a missing key, a missing
            ' value or text that cannot convert all leave blPhysicalOnly True.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("PhysicalOnly")
            If strResult IsNot Nothing Then
                blPhysicalOnly = strResult
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetPhysicalOnlyFlag failed")
        End Try
        Return blPhysicalOnly

    End Function

    Public Function GetPreviewZoom() As String

        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ReportZoom")
        Catch ex As Exception
            DebugPrint("modRegistry_GetPreviewZoom failed")
        End Try
        Return strResult

    End Function

    Public Function GetPreviewZoomMode() As String

        Dim strResult As String

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ReportZoomMode")
        Catch ex As Exception
            DebugPrint("modRegistry_GetPreviewZoomMode failed")
        End Try
        Return strResult

    End Function

    Public Function GetReportViewer() As String

        Dim strResult As String

        strResult = "2008"

        Try
            ' The preset text survives only when the read throws, which happens when General is
            ' absent; if the key exists without a ReportViewer value, GetValue's Nothing replaces
            ' it.
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ReportViewer")
        Catch ex As Exception
            DebugPrint("modRegistry_GetReportViewer failed")
        End Try
        Return strResult

    End Function

    Public Function GetProductLibrary(ByRef SystemName As String) As String
        ' Per-system value read through GetSysDftString; it is an empty string when the system key
        ' or the value is absent.
        GetProductLibrary = GetSysDftString(SystemName, "ProductLibrary")
    End Function

    ''' <summary>
    ''' Reading is delegated to the shared utility, while writing stays in SaveQualificationPref in
    ''' this module.
    ''' </summary>
    Public Function GetQualificationPref() As Short

        'OffLoaded June 2008 (SEQUEL.Common.Utilities.Utility.GetQualificationPref())
        Return SEQUEL.Common.Utilities.Utility.GetQualificationPref()

    End Function

    ''' <summary>
    ''' Same walk as GetRecentObjectsArray, but over a full key path so it can read repository
    ''' recents; see that function for how letters map to entries.
    ''' </summary>
    Public Function GetRecentObjectsArrayRepo(tmpKey As String) As String()
        Dim MRUlist As String
        Dim objT As RegistryKey
        Dim Temp As String
        Dim item As String
        Dim i As Short

        Temp = ""

        Dim results(0) As String

        MRUlist = GetMRUlistRepo(tmpKey)
        Try
            objT = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(tmpKey, False)
            With objT
                For lc As Short = 1 To GetRecentQty()
                    item = Mid(MRUlist, lc, 1)
                    Temp = Nothing
                    Temp = .GetValue(item)

                    If Len(Temp) > 0 Then
                        i += 1
                        ReDim Preserve results(i)
                        results(i) = Temp
                    End If
                Next lc
            End With
            objT.Close()
        Catch
            DebugPrint("modRegistry_GetRecentObjectsArray failed")
        End Try
        GetRecentObjectsArrayRepo = results
    End Function

    ''' <summary>
    ''' Builds a system's recent-object records in MRU order. Slot 0 of the result is left unused
    ''' and entries start at index 1, which is why callers loop from 1 to UBound. An empty list
    ''' returns a one-element array with UBound 0, so those loops run zero times.
    ''' </summary>
    Public Function GetRecentObjectsArray(ByRef SystemName As String) As String()

        ' Modified to check GetRecentQty
        Dim MRUlist As String
        Dim objT As RegistryKey
        Dim Temp As String
        Dim item As String
        Dim i As Short

        Temp = ""

        Dim results(0) As String

        MRUlist = GetMRUlist(SystemName)
        Try
            objT = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, False)
            With objT
                ' Walks at most GetRecentQty letters of the MRU string; positions past its end
                ' give an empty value name. With MRUList "cab", the values named c, a and b become
                ' results 1, 2 and 3. RemoveRecent and SaveRecent use the result index as the
                ' letter's position in the MRU string.
                For lc As Short = 1 To GetRecentQty()
                    item = Mid(MRUlist, lc, 1)
                    Temp = Nothing
                    Temp = .GetValue(item)

                    ' Only non-empty values are kept, and ReDim Preserve grows the array one slot
                    ' per kept value.
                    If Len(Temp) > 0 Then
                        i += 1
                        ReDim Preserve results(i)
                        results(i) = Temp
                    End If
                Next lc
            End With
            objT.Close()
        Catch
            ' A missing system key leaves objT Nothing, so the first GetValue throws and ends
            ' here; the array gathered so far, possibly still empty, is returned.
            DebugPrint("modRegistry_GetRecentObjectsArray failed")
        End Try
        GetRecentObjectsArray = results

    End Function



    ''' <summary>
    ''' Returns the configured length of the recent list. It returns 20 when the value is missing,
    ''' is "0", cannot be read, or is text CShort rejects, because srtResult still holds 20 when
    ''' that throws. A stored "5" gives 5.
    ''' </summary>
    Public Function GetRecentQty() As Short

        Dim sTemp As String
        Dim srtResult As Short

        sTemp = ""
        srtResult = 20
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False)
                sTemp = key.GetValue("RecentQty")
            End Using
            If sTemp = Nothing Or sTemp = "0" Then
                srtResult = 20
            Else
                srtResult = CShort(sTemp)
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetRecentQty failed")
        End Try

        Return srtResult
    End Function

    ''' <summary>
    ''' Returns 0 when KeepAlive is missing, is "0", cannot be read, or is not a valid Integer;
    ''' otherwise CInt of the text, so "300" gives 300.
    ''' </summary>
    Public Function GetKeepAlive() As Integer

        Dim sTemp As String
        Dim intResult As Integer

        sTemp = ""
        intResult = 0

        Try
            sTemp = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("KeepAlive")

            If sTemp = Nothing Or sTemp = "0" Then
                intResult = 0
            Else
                intResult = CInt(sTemp)
            End If

        Catch ex As Exception
            DebugPrint("modRegistry_GetKeepAlive failed")
        End Try

        Return intResult

    End Function

    Public Function GetRptShowAvailableFields() As Boolean

        Dim sTemp As String
        Dim bvalue As Boolean

        sTemp = ""
        bvalue = False

        Try
            sTemp = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("RptShowAvailableFields")
            ' Any stored text other than exactly "False", including a missing value, is forced to
            ' "True" before CBool, so the setting defaults on. Only a missing General key, which
            ' throws, returns False.
            If sTemp <> "False" Then sTemp = "True"
            bvalue = CBool(sTemp)
        Catch ex As Exception
            DebugPrint("modRegistry_GetRptShowAvailableFields failed")
        End Try

        Return bvalue

    End Function

    Public Function GetRptShowGrid() As Boolean

        Dim sTemp As String
        Dim bvalue As Boolean

        sTemp = ""
        bvalue = False

        Try
            sTemp = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("RptShowGrid")
            ' Same rule as GetRptShowAvailableFields: anything other than "False" means True, and
            ' a missing General key means False.
            If sTemp <> "False" Then sTemp = "True"
            bvalue = CBool(sTemp)
        Catch ex As Exception
            DebugPrint("modRegistry_GetRptShowAvailableFields failed")
        End Try

        Return bvalue

    End Function

    Public Function GetShowFieldPropFlags() As Short

        Dim sValue As String
        Dim bFullFieldPropFlag As Short
        Dim tmpShowFieldFlag As Short
        Dim i As Short
        Dim test As Short
        Dim Test2 As Boolean

        sValue = ""
        bFullFieldPropFlag = 2431 '  (211)   'Default Full - all false

        Try
            sValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ShowFieldProperties")
            If sValue = Nothing Then
                bFullFieldPropFlag = 2431 '  (211)  'Default Full - all false
            Else
                bFullFieldPropFlag = CShort(sValue)
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetShowFieldPropFlags failed")
        End Try

        tmpShowFieldFlag = bFullFieldPropFlag

        test = 2048 '(4096/2)
        ' The loop removes powers of two from 2048 downward, and at the 2048 and 512 steps it
        ' stops once the remaining value still holds that power. The net effect is that 2048 is
        ' added when neither 2048 nor 512 is present. For example, 600 holds 512 and is returned
        ' unchanged, while 300 holds neither and comes back as 2348. Any value of 2048 or more
        ' stops at the first step and is returned unchanged.
        For i = 11 To 0 Step -1
            If (i = 11 Or i = 9) Then
                If tmpShowFieldFlag >= test Then
                    Test2 = True
                    Exit For
                End If
            End If
            If tmpShowFieldFlag >= test Then
                tmpShowFieldFlag -= test
            End If
            test = test / 2
        Next i
        If Not Test2 Then bFullFieldPropFlag += 2048 'why are we doing this ???????
        'What is the RPG data??????
        Return bFullFieldPropFlag

    End Function


    'this is never used in vp but useful in dashboard
    Public Function GetShowFilePropFlags() As Short

        Dim sValue As String
        Dim bShowFlag As Short


        sValue = ""
        bShowFlag = 23 'Default Full
        Try
            sValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("ShowInFieldList")
            ' Returns 23 when ShowInFieldList is missing or cannot be read; otherwise CShort of
            ' the text written by SaveShowFilePropFlags.
            If sValue = Nothing Then
                bShowFlag = 23
            Else
                bShowFlag = CShort(sValue)
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetShowFilePropFlags failed")
        End Try

        Return bShowFlag

    End Function

    ''' <summary>
    ''' Reads one named value from the per-system subkey, opened read-only, and returns its text
    ''' form. Every path returns a string: an absent key, an absent value or any error gives an
    ''' empty string, so callers can trim or compare it without a Nothing check.
    ''' </summary>
    Public Function GetSysDftString(ByVal SystemName As String, ByVal ValueKey As String) As String

        Try
            Dim regVal As Object = Nothing
            Dim regKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName)
            If regKey IsNot Nothing Then
                regVal = regKey.GetValue(ValueKey)

                If regVal IsNot Nothing Then
                    Return regVal.ToString()
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        Catch
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' There are two different fallbacks. A missing SortFieldList value gives 4, while a failed
    ''' read, such as a missing General key, or text CShort rejects leaves the preset 1.
    ''' </summary>
    Public Function GetSortFilePropFlags() As Short

        Dim sValue As String
        Dim tmpSortFlag As Short

        sValue = ""
        tmpSortFlag = 1 'default - sort by file name
        Try
            sValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("SortFieldList")
            If sValue = Nothing Then
                tmpSortFlag = 4 'default - sort by ordinal position
            Else
                tmpSortFlag = CShort(sValue)
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_GetSortFilePropFlags failed")
        End Try

        Return tmpSortFlag

    End Function


    ''' <summary>
    ''' Rebuilds a control's font from the comma-separated record that SaveFont writes: name, size,
    ''' bold, italic, strikeout, underline and an empty seventh field. Empty fields fall back to the
    ''' control's current font, and a missing value leaves the font untouched.
    ''' </summary>
    Public Sub LoadFont(ByRef Key As String, ByRef ctr As System.Windows.Forms.Control)

        Dim strResult As String
        Dim arrResult As Object
        Dim lc As Short
        Dim FontName As String
        Dim Size As Single
        Dim FontStyle As System.Drawing.FontStyle

        strResult = ""

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue(Key)
            If strResult Is Nothing Then Exit Sub
            arrResult = Split(strResult, ",")
            'VP11 (160) If a numeric value is stored in the size part of the font registry the value is compromised if the decimal symbol is a comma
            If UBound(arrResult) > 6 Then
                ' A SaveFont record has seven fields, UBound 6. Eight fields mean the size itself
                ' was split at a comma decimal point. When the piece after it is numeric, the two
                ' are rejoined with a period and the later fields shift down one. Example:
                ' "N,8,25,True,False,False,False," gives size "8.25" and bold "True".
                If Val(arrResult(2)) > 0 Then
                    arrResult(1) = arrResult(1) & "." & arrResult(2)
                    For lc = 3 To 7
                        arrResult(lc - 1) = arrResult(lc)
                    Next
                End If
            End If

            FontStyle = 0

            'set control's font based on registry settings or existing font for that control
            With ctr.Font
                'Font name first
                If arrResult(0) <> "" Then
                    FontName = arrResult(0)
                Else
                    FontName = .Name
                End If

                'Now font Size
                If arrResult(1) <> "" Then
                    ' Val always reads a period as the decimal point. If the size field is empty,
                    ' Size stays 0, which the Font constructor rejects, so the catch leaves the
                    ' control's font as it was.
                    Size = Val(arrResult(1))
                End If

                'Now font style
                'IF font style is NOTHING then used previously saved font style
                'otherwise check registry font style settings
                'Bold
                If arrResult(2) <> "" Then
                    ' Comparing a field with True converts the text implicitly: "True" and "False"
                    ' work, and other text throws into the catch. Bold is assigned rather than
                    ' OR-ed because it is the first style applied to the cleared FontStyle.
                    If arrResult(2) = True Then
                        FontStyle = System.Drawing.FontStyle.Bold
                    End If
                Else
                    If .Bold Then
                        FontStyle = System.Drawing.FontStyle.Bold
                    End If
                End If
                'Italic
                If arrResult(3) <> "" Then
                    If arrResult(3) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
                    End If
                Else
                    If .Italic Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
                    End If
                End If
                'Strikethrough
                If arrResult(4) <> "" Then
                    If arrResult(4) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout
                    End If
                Else
                    If .Strikeout Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout
                    End If
                End If
                'Underline
                If arrResult(5) <> "" Then
                    If arrResult(5) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
                    End If
                Else
                    If .Underline Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
                    End If
                End If

            End With

            ' The size is taken in points, the unit this Font constructor uses by default.
            ctr.Font = New System.Drawing.Font(FontName, Size, FontStyle)
        Catch
            DebugPrint("modRegistry_LoadFont failed")
        End Try

    End Sub

    ''' <summary>
    ''' Same parsing as the control overload, but it replaces the caller's Font through the ByRef
    ''' parameter. It returns True only when the new font was built; a missing value or any parsing
    ''' or construction failure returns False and leaves FontObj unchanged.
    ''' </summary>
    Public Function LoadFont(ByRef Key As String, ByRef FontObj As System.Drawing.Font) As Boolean

        'Retrieve font settings from the registry and load them into a font object

        Dim strResult As String
        Dim arrResult As Object
        Dim lc As Short
        Dim FontName As String
        Dim Size As Single
        Dim FontStyle As System.Drawing.FontStyle

        strResult = ""

        LoadFont = False

        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue(Key)
            If strResult Is Nothing Then Exit Function
            arrResult = Split(strResult, ",")
            'VP11 (160) If a numeric value is stored in the size part of the font registry the value is compromised if the decimal symbol is a comma
            If UBound(arrResult) > 6 Then
                If Val(arrResult(2)) > 0 Then
                    arrResult(1) = arrResult(1) & "." & arrResult(2)
                    For lc = 3 To 7
                        arrResult(lc - 1) = arrResult(lc)
                    Next
                End If
            End If

            FontStyle = 0

            'set control's font based on registry settings or existing font for that control
            With FontObj
                'Font name first
                If arrResult(0) <> "" Then
                    FontName = arrResult(0)
                Else
                    FontName = .Name
                End If

                'Now font Size
                If arrResult(1) <> "" Then
                    Size = Val(arrResult(1))
                End If

                'Now font style
                'IF font style is NOTHING then used previously saved font style
                'otherwise check registry font style settings
                'Bold
                If arrResult(2) <> "" Then
                    If arrResult(2) = True Then
                        FontStyle = System.Drawing.FontStyle.Bold
                    End If
                Else
                    If .Bold Then
                        FontStyle = System.Drawing.FontStyle.Bold
                    End If
                End If
                'Italic
                If arrResult(3) <> "" Then
                    If arrResult(3) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
                    End If
                Else
                    If .Italic Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
                    End If
                End If
                'Strikethrough
                If arrResult(4) <> "" Then
                    If arrResult(4) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout
                    End If
                Else
                    If .Strikeout Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout
                    End If
                End If
                'Underline
                If arrResult(5) <> "" Then
                    If arrResult(5) = True Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
                    End If
                Else
                    If .Underline Then
                        FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
                    End If
                End If

            End With

            FontObj = New System.Drawing.Font(FontName, Size, FontStyle)
            LoadFont = True
        Catch
            DebugPrint("modRegistry_LoadFont failed")
        End Try

    End Function


    ''' <summary>
    ''' Restores a form from the General value named by its Tag. The value is either "Maximized" or
    ''' four numbers (top, left, height, width) stored at 15 times their pixel size, as
    ''' SaveFormDisplaySettings writes them.
    ''' </summary>
    Public Sub LoadFormDisplaySettings(ByRef frm As System.Windows.Forms.Form)

        Dim strResult As String
        Dim arrResult As Object

        strResult = ""
        Try
            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue(frm.Tag)
            ' A missing value becomes an empty string, so the form keeps its designer size and
            ' position.
            If strResult = Nothing Then strResult = ""
            If strResult = "Maximized" Then
                frm.WindowState = FormWindowState.Maximized
            ElseIf strResult <> "" Then
                arrResult = Split(strResult, ",")
                If arrResult(0) = "Maximized" Then
                    frm.WindowState = FormWindowState.Maximized
                    'Need to make sure that the form is not moved off the main screen
                ElseIf ((Val(arrResult(0)) > 15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) _
                        Or (Val(arrResult(1)) > 15 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)) Then

                    ' The form is maximized when the stored top exceeds 15 times the primary
                    ' screen height, or the stored left exceeds 15 times its width; on a screen
                    ' 1080 pixels high, a stored top above 16200 triggers this.
                    frm.WindowState = FormWindowState.Maximized
                Else
                    ' Each number is divided by 15 and reordered for SetBounds(x, y, width,
                    ' height). Stored "1500,3000,6000,9000" places the form at x 200 and y 100,
                    ' 600 wide and 400 high. The leading space that Str adds on saving does not
                    ' disturb the numeric conversion.
                    frm.SetBounds(arrResult(1) / 15, arrResult(0) / 15, arrResult(3) / 15, arrResult(2) / 15)
                End If
            End If
        Catch ex As Exception
            DebugPrint("modRegistry_LoadFormDisplaySettings failed for " & frm.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one object from a system's recent list. It finds the record whose library and name
    ''' match, drops that letter from MRUList, deletes the letter's value, and then refreshes the
    ''' explorer form. Only the first match is removed.
    ''' </summary>
    Public Sub RemoveRecent(ByRef objNam As String, ByRef objLib As String, ByRef sys As String)
        Dim lc, lcLast As Short
        Dim Temp As String = ""
        Dim TmpKey As String = ""
        Dim tArr As String()

        Try
            tArr = GetRecentObjectsArray(sys)
            TmpKey = GetMRUlist(sys)
            lcLast = CShort(UBound(tArr))
            For lc = 1 To lcLast
                ' Records are split on carriage returns; fields 0 and 1 are library and name, and
                ' their concatenation is compared case-sensitively with objLib & objNam.
                Dim items = Split(tArr(lc), vbCr, -1)
                Dim compStr As String = items(0) & items(1)
                If StrComp(compStr, (objLib & objNam), CompareMethod.Binary) = 0 Then
                    Temp = Mid(TmpKey, lc, 1)
                    ' The letter at position lc is cut out of the MRU string: with "cabd" and lc
                    ' 2, the result is "c" & "bd", giving "cbd". The shortened list is saved
                    ' before the value is deleted.
                    TmpKey = Trim(Left(TmpKey, lc - 1) & Mid(TmpKey & " ", lc + 1))
                    SaveMRUlistNew("SOFTWARE\SEQUEL ViewPoint\" & sys, (TmpKey))
                    Using tKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & sys, True)
                        tKey.DeleteValue(Temp)
                    End Using
                    Exit For
                End If
            Next

            ' When the explorer form is loaded with its second tab selected, LoadRecent runs. If
            ' that form's library node matches objLib, the list item whose text equals objNam
            ' exactly is removed as well.
            If Not frmExplorer Is Nothing Then
                With frmExplorer
                    If .isLoaded Then
                        If .tabExplorer.SelectedIndex = 1 Then
                            Dim lvi As System.Windows.Forms.ListViewItem
                            .LoadRecent()

                            If .LibraryNode.Text = objLib Then
                                For Each lvi In .lvwObjects.Items
                                    If StrComp(objNam, lvi.Text, CompareMethod.Binary) = 0 Then
                                        .lvwObjects.Items.RemoveAt(lvi.Index)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                End With
            End If
        Catch
            DebugPrint("modRegistry_RemoveRecent failed")
        End Try

    End Sub

    ''' <summary>
    ''' Writes ProductLibrary under the per-system subkey that GetProductLibrary reads; the subkey
    ''' must already exist, or the failure is only logged.
    ''' </summary>
    Public Sub SaveProductLibrary(ByRef SystemName As String, ByRef LibraryName As String)
        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\" & SystemName, True).SetValue("ProductLibrary", LibraryName)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveProductLibrary failed")
        End Try

    End Sub

    Public Sub SaveAutoJoin(ByRef bval As Boolean)

        Dim strResult As String = ""
        ' Assigning a Boolean to a String gives "True" or "False", the same text the Boolean
        ' readers convert back. SaveEnsureJoin, SaveRepoMode, SavePhysicalOnlyFlag and the report
        ' savers store their flags the same way.
        strResult = bval

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("AutoJoin", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveAutoJoin failed")
        End Try

    End Sub

    ''' <summary>
    ''' Saves through the shared utility that GetDefaultSystem reads from, so both directions use
    ''' the same storage.
    ''' </summary>
    Public Sub SaveDefaultSystem(ByRef SystemName As String)
        Try
            SEQUEL.Common.Utilities.RegistrySettings.SaveDefaultSystem(SystemName)
        Catch ex As Exception
            DebugPrint("modRegistry_saveDefaultSystem failed")
        End Try

    End Sub

    Public Sub SaveDesignSplitter(ByRef SplitterTop As Short)

        Dim strResult As String = ""
        ' The Short is stored as decimal text and read back with Val by GetDesignSplitter.
        strResult = SplitterTop

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("DesignSplitter", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveDesignSplitter failed")
        End Try

    End Sub

    Public Sub SaveDesignTab(ByRef tabNumber As Short)

        Dim strResult As String = ""
        ' Tab numbers other than 0 or 1 are ignored, and the previously stored value stays.
        If tabNumber = 0 Or tabNumber = 1 Then
            strResult = tabNumber
            Try
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("DesignTab", strResult)
            Catch ex As Exception
                DebugPrint("modRegistry_SaveDesignTab failed")
            End Try
        End If

    End Sub

    Public Sub SaveEnsureJoin(ByRef bval As Boolean)

        Dim strResult As String = ""
        strResult = bval

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("EnsureJoin", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveAutoJoin failed")
        End Try

    End Sub

    Public Sub SaveExplorerShowObjectProps(ByRef propStr As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ShowExistingObjectProperties", propStr)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveExplorerShowObjectProps failed")
        End Try

    End Sub

    Public Sub SaveExplorerShowRecentProps(ByRef propStr As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ShowRecentObjectProperties", propStr)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveExplorerShowRecentProps failed")
        End Try

    End Sub

    ''' <summary>
    ''' Stored as given; GetExplorerTreeSize later converts it to Integer and falls back to 0 when
    ''' the text is not numeric.
    ''' </summary>
    Public Sub SaveExplorerTreeSize(ByRef propStr As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ExplorerTreeSize", propStr)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveExplorerTreeSize failed")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the qualifier as text, turning 3 into 1 as GetFileQualifier does, and updates the
    ''' module-wide FieldQualifier even when the registry write failed. For example, 3 stores "1"
    ''' and sets FieldQualifier to "1", and 2 stores "2".
    ''' </summary>
    Public Sub SaveFileQualifier(ByVal iQual As Short)

        Dim strResult As String

        strResult = ""
        If iQual = 3 Then
            strResult = "1"
        Else
            strResult = CStr(iQual)
        End If

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("FileQualifier", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveFileQualifier failed")
        End Try
        FieldQualifier = CStr(Val(strResult))

    End Sub

    ''' <summary>
    ''' Writes the control's font as name, size, bold, italic, strikeout and underline, followed by
    ''' an empty seventh field. That gives the seven fields LoadFont expects, with the style flags
    ''' written as "True" or "False".
    ''' </summary>
    Public Sub SaveFont(ByRef Key As String, ByRef ctr As System.Windows.Forms.Control)

        '******We're not saving the C/S font at this point

        Dim strResult As String = ""
        Dim Size As String = ""

        Dim Temp As String = ""
        With ctr.Font
            'VP11 (160) since DotNet the CLR provides the controls with input in the current UI-culture. In Germany f.e. comma is the decimal symbol
            '                   The get size in points method returnes a invariant value with decimal symbol '.' this resulted in compromized value read file.
            '                   So added replace method to make sure values are always with a period
            Temp = .SizeInPoints()
            ' Converting the Single to text follows the current culture, so 8.25 can become
            ' "8,25"; replacing the comma gives "8.25", which keeps the size in a single field.
            Size = (Replace(Temp, ",", ".")) & ""
            'font name
            strResult = String.Format("{0},{1},{2},{3},{4},{5},{6}", _
            .Name, Size, .Bold, .Italic, .Strikeout, .Underline, "")

        End With

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue(Key, strResult)
        Catch ex As Exception
            Dim tmp As String
            tmp = String.Format("modRegistry_Error saving Font value for {0}", Key)
            DebugPrint(tmp)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same record as the control overload, taken directly from a Font object.
    ''' </summary>
    Public Sub SaveFont(ByRef Key As String, ByVal f As System.Drawing.Font)

        '******We're not saving the C/S font at this point

        Dim strResult As String = ""
        Dim Size As String = ""

        Dim Temp As String = ""
        With f
            'VP11 (160) since DotNet the CLR provides the controls with input in the current UI-culture. In Germany f.e. comma is the decimal symbol
            '                   The get size in points method returnes a invariant value with decimal symbol '.' this resulted in compromized value read file.
            '                   So added replace method to make sure values are always with a period
            Temp = .SizeInPoints()
            Size = (Replace(Temp, ",", ".")) & ""
            'font name
            strResult = String.Format("{0},{1},{2},{3},{4},{5},{6}", _
            .Name, Size, .Bold, .Italic, .Strikeout, .Underline, "")

        End With

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue(Key, strResult)
        Catch ex As Exception
            Dim tmp As String
            tmp = String.Format("modRegistry_Error saving Font value for {0}", Key)
            DebugPrint(tmp)
        End Try

    End Sub


    ''' <summary>
    ''' Saves a form's placement under its Tag so that LoadFormDisplaySettings can restore it; a
    ''' form without a Tag is skipped. A maximized form stores "Maximized". A minimized form stores
    ''' "Maximized" when RestoreMaximized is set, and its restore bounds otherwise. A normal form
    ''' stores its current bounds.
    ''' </summary>
    Public Sub SaveFormDisplaySettings(ByRef frm As Form, Optional RestoreMaximized As Boolean = False)

        Dim strResult As String = ""

        If frm.Tag = Nothing Then Exit Sub

        If frm.WindowState = FormWindowState.Maximized Then

            strResult = "Maximized"

        ElseIf frm.WindowState = FormWindowState.Minimized Then

            If RestoreMaximized Then
                strResult = "Maximized"
            ElseIf (15 * frm.RestoreBounds.Top >= 0) And _
                   (15 * frm.RestoreBounds.Left >= 0) And _
                   (15 * frm.RestoreBounds.Height > 0) And _
                   (15 * frm.RestoreBounds.Width > 0) Then

                ' Each number is multiplied by 15 and converted with Str, which uses a period and
                ' puts a space before non-negative values. Top 100, left 200, height 400 and width
                ' 600 give " 1500, 3000, 6000, 9000".
                strResult = Str(15 * frm.RestoreBounds.Top) & "," & _
                    Str(15 * frm.RestoreBounds.Left) & "," & _
                    Str(15 * frm.RestoreBounds.Height) & "," & _
                    Str(15 * frm.RestoreBounds.Width)

            End If

        ElseIf (15 * frm.Top >= 0) And _
               (15 * frm.Left >= 0) And _
               (15 * frm.Height > 0) And _
               (15 * frm.Width > 0) Then

            strResult = Str(15 * frm.Top) & "," & Str(15 * frm.Left) & "," & Str(15 * frm.Height) & "," & Str(15 * frm.Width)

        End If


        Try
            ' When no branch above set a value, for example for a form whose left edge is
            ' negative, an empty string is stored, and LoadFormDisplaySettings treats that as no
            ' saved placement.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue(CStr(frm.Tag), strResult)
        Catch
            DebugPrint("modRegistry_SaveFormDisplaySettings failed")
        End Try

    End Sub

    Public Sub SaveRepoMode(ByRef repomode As Boolean)

        Dim strResult As String = ""
        strResult = repomode

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("RepositoryMode", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveRepoMode failed")
        End Try

    End Sub

    ''' <summary>
    ''' RegKey names the value inside General; GetLastSaveAsType reads the same name back.
    ''' </summary>
    Public Sub SaveLastSaveAsType(ByRef RegKey As String, ByRef TypeDescription As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue(RegKey, TypeDescription)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveLastSaveAsType failed")
        End Try

    End Sub


    ''' <summary>
    ''' Stores LastChecked in the first auto-update key that opens. The order is the per-user key,
    ''' then the local-machine key opened for writing, then an older local-machine path opened
    ''' read-only. If none exists nothing is written, and any error is only logged.
    ''' </summary>
    Public Sub saveLastAutoUpdateCheck(ByRef DateChecked As Object)

        Dim BearingsReg As Microsoft.Win32.RegistryKey = Nothing

        Try
            ' #5930
            BearingsReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\AutoUpdate", True)

            'then check for local_machine\internal (where new ws should be writing to)
            If BearingsReg Is Nothing Then
                BearingsReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\AutoUpdate", True)
            End If

            'finally, try the old key but only as read-only, for working with the old ws
            If BearingsReg Is Nothing Then
                BearingsReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WebUpdate\SEQUEL Viewpoint", False)
            End If

            If Not BearingsReg Is Nothing Then
                BearingsReg.SetValue("LastChecked", DateChecked)
            End If

        Catch ex As Exception
            DebugPrint("modRegistry_saveLastAutoUpdateCheck failed")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the MRUList letter string under a key path relative to HKCU, for both per-system and
    ''' per-repository lists. A missing key throws inside the Using block, and the error is logged.
    ''' </summary>
    Public Sub SaveMRUlistNew(repoKey As String, MRUlist As String)

        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(repoKey, True)
                key.SetValue("MRUList", MRUlist)
            End Using
        Catch ex As Exception
            DebugPrint("modRegistry_saveMRUlistRepo failed")
        End Try
    End Sub

    Public Sub SavePhysicalOnlyFlag(ByRef PhysicalOnly As Boolean)

        Dim strResult As String = ""
        strResult = PhysicalOnly

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("PhysicalOnly", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SavePhysicalOnlyFlag failed")
        End Try

    End Sub

    ''' <summary>
    ''' Mode and zoom are written as two separate values; if the first write throws, the second is
    ''' not attempted.
    ''' </summary>
    Public Sub SavePreviewZoom(ByRef ZoomMode As String, ByRef Zoom As String)

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ReportZoomMode", ZoomMode)
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ReportZoom", Zoom)
        Catch ex As Exception
            DebugPrint("modRegistry_SavePreviewZoom failed")
        End Try

    End Sub

    Public Sub SaveQualificationPref(ByVal iQual As Short)

        Dim strResult As String = ""

        strResult = iQual 'iQual = SYSTEM_NAME_QUAL, SQL_NAME_QUAL

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("QualificationPreference", strResult)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveQualificationPref failed")
        End Try

    End Sub

    ''' <summary>
    ''' Has the same parameter list as SaveRecent, including the ByRef parameters, so a delegate
    ''' instance can be bound to that method.
    ''' </summary>
    Public Delegate Sub SaveRecentDelegate(ByRef RecentObject As SEQUEL.Data.SEQUELobject, ByRef SaveType As Short, ByRef updateLastUsed As Boolean)

    ''' <summary>
    ''' Records an object at the front of the current system's recent list, and in repository mode
    ''' at the front of the repository's list too. It works out a type code and picks library, name
    ''' and description by that code. It skips objects that are not to be listed, writes the record
    ''' to an existing or newly allocated letter, and trims the list. It then refreshes the explorer
    ''' and, when asked, updates host last-used dates.
    ''' </summary>
    Public Sub SaveRecent(ByRef RecentObject As SEQUEL.Data.SEQUELobject, Optional ByRef SaveType As Short = 0, Optional ByRef updateLastUsed As Boolean = False)
        Dim bAlreadyThere As Boolean
        Dim lc As Short
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim Temp(20) As String
        Dim TmpVal(20) As String

        Dim tmpValues As Object
        Dim obj As String = ""

        Dim TYP As String = ""
        Dim objLib As String = ""
        Dim objNam As String = ""
        Dim objDesc As String = ""

        Dim tblLib As String = ""
        Dim tblNam As String = ""
        Dim viewLib As String = ""
        Dim viewNam As String = ""

        Dim SubKey As String = "SOFTWARE\SEQUEL ViewPoint\" & RecentObject.SEQUELconnection.SystemName
        Dim SubKeySystem As String = ""
        Dim key As String = ""
        Dim MRU As String = ""

        SubKeySystem = (RecentObject.ObjectSystem)

        ' With SaveType 0 the code comes from the object's type; a view whose DataBase differs
        ' from the one literal tested gets "SQLVIEWM".
        If SaveType = 0 Then

            Select Case RecentObject.ObjectType
                Case SEQUELobject.ObjectTypeEnum.View
                    TYP = "SQLVIEW"
                    If RecentObject.DataBase = "*SEQUEL" Then
                    Else
                        TYP = "SQLVIEWM"
                    End If
                Case SEQUELobject.ObjectTypeEnum.HostReport
                    TYP = "SQLRPT"
                Case SEQUELobject.ObjectTypeEnum.ClientReport
                    TYP = "SQLRPTC"
                Case SEQUELobject.ObjectTypeEnum.script
                    If RecentObject.ScriptView Then
                        TYP = "SQLSCRV"
                    Else
                        TYP = "SQLSCRIPT"
                    End If
                Case SEQUELobject.ObjectTypeEnum.Table
                    TYP = "SQLTBLV"
                Case SEQUELobject.ObjectTypeEnum.ClientTable
                    TYP = "SQLTBLC"
                Case SEQUELobject.ObjectTypeEnum.Application
                    TYP = "SQLAPP"
                Case SEQUELobject.ObjectTypeEnum.Dashboard
                    TYP = "SQLDASH"
                Case SEQUELobject.ObjectTypeEnum.Unknown
                    TYP = "UNKNOWN"

            End Select
        Else

            ' View QTEMP files
            ' Save recent queries that use temp tables run by SQLExec()
            ' As this option was never exposed, I'm not sure what it was about. But I assume it
            ' was a pass through type query, so I'll treat the last bit the same as an SQLExec query.
            If SaveType >= 4 Then
                ' A non-zero SaveType is read as flags 4, 2 and 1, tested from high to low, and
                ' each later match overwrites the type code. For example, 5 first sets "SQLVIEW"
                ' and then, with 1 left, a report code, so the report wins; 2 alone gives a table
                ' code. Because SaveType is ByRef, the caller's variable is reduced by each flag
                ' matched.
                TYP = "SQLVIEW"
                SaveType = SaveType - 4
            End If


            If SaveType >= 2 Then
                If RecentObject.ObjectType = SEQUELobject.ObjectTypeEnum.Table Then
                    TYP = "SQLTBLV"
                Else
                    TYP = "SQLTBLC"
                End If
                SaveType = SaveType - 2
            End If
            If SaveType >= 1 Then
                If RecentObject.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
                    TYP = "SQLRPTC"
                Else
                    TYP = "SQLRPT"
                End If
                SaveType -= 1
            End If
        End If

        ' For reports, the underlying table and view names are remembered unless they are empty or
        ' are the placeholders "*CREATE" or "SQLEXEC", compared ignoring case; for tables only the
        ' view is kept. These extra names are used only by the last-used updates at the end.
        If TYP = "SQLRPT" OrElse TYP = "SQLRPTC" Then
            If Not (StrComp(RecentObject.TableName, "*CREATE", CompareMethod.Text) = 0) And Len(RecentObject.TableName) > 0 Then
                tblNam = RecentObject.TableName
                tblLib = RecentObject.TableLibrary
            End If
            If Not (StrComp(RecentObject.viewName, "SQLEXEC", CompareMethod.Text) = 0) And Len(RecentObject.viewName) > 0 Then
                viewNam = RecentObject.viewName
                viewLib = RecentObject.ViewLibrary
            End If

        ElseIf TYP = "SQLTBLV" OrElse TYP = "SQLTBLC" Then
            If Not StrComp(RecentObject.viewName, "SQLEXEC", CompareMethod.Text) = 0 And Len(RecentObject.viewName) > 0 Then
                viewNam = RecentObject.viewName
                viewLib = RecentObject.ViewLibrary
            End If

        End If

        ' Host reports take the report fields, and tables and views take their own fields. Client
        ' reports, scripts, applications, dashboards and unknown objects take the generic object
        ' fields.
        Select Case TYP
            Case "SQLRPT"
                objLib = RecentObject.ReportLibrary
                objNam = RecentObject.ReportName
                objDesc = RecentObject.ReportText
            Case "SQLRPTC"
                objLib = RecentObject.ObjectLibrary
                objNam = RecentObject.ObjectName
                objDesc = RecentObject.ObjectText
            Case "SQLSCRIPT", "SQLSCRV"
                objLib = RecentObject.ObjectLibrary
                objNam = RecentObject.ObjectName
                objDesc = RecentObject.ObjectText
            Case "SQLTBLV", "SQLTBLC"
                objLib = RecentObject.TableLibrary
                objNam = RecentObject.TableName
                objDesc = RecentObject.TableText
            Case "SQLVIEW"
                objLib = RecentObject.ViewLibrary
                objNam = RecentObject.viewName
                objDesc = RecentObject.ViewText
            Case "SQLVIEWM"
                objLib = RecentObject.ViewLibrary
                objNam = RecentObject.viewName
                objDesc = RecentObject.ViewText
            Case "SQLAPP"
                objLib = RecentObject.ObjectLibrary
                objNam = RecentObject.ObjectName
                objDesc = RecentObject.ObjectText
            Case "SQLDASH"
                objLib = RecentObject.ObjectLibrary
                objNam = RecentObject.ObjectName
                objDesc = RecentObject.ObjectText
            Case "UNKNOWN"
                objLib = RecentObject.ObjectLibrary
                objNam = RecentObject.ObjectName
                objDesc = RecentObject.ObjectText
        End Select

        ' Issue 6867
        ' Handle the last used date properly.  On execute, last used is only updated for
        ' SQLVIEW or SQLVIEWM, not SQLSCRV or STSCRIPT. So we need to update the last used date
        ' separately for the SQLSCRIPT, otherwise it will always seem very unused. As it is not
        ' in the QHISTORY table like views are, we only handle the program here. It has to be
        ' updated directly in the script execute handler, or when the "Run program" button is clicked.
        ' In either case it is only updated if the UI is actually connected to the AS/400. Could be
        ' an issue if you are editing content directly on the IFS file system.

        If (TYP = "SQLVIEW" Or TYP = "SQLVIEWM") Then
            ' Views run through SQL, and views named "SQLE" followed by digits, such as
            ' "SQLE0001", are not recorded; the method returns before anything is written.
            If RecentObject.RunUsingSQL Or (Microsoft.VisualBasic.Left(objNam, 4) = "SQLE" And IsNumeric(Microsoft.VisualBasic.Mid(objNam, 5))) Then
                Exit Sub
            End If
        End If

        ' Nothing is recorded for objects in QTEMP, for the "*CREATE" placeholder, or for an empty
        ' name.
        If objLib = "QTEMP" Or objNam = "*CREATE" Or objNam = "" Then
            Exit Sub
        End If

        If TYP = "SQLSCRIPT" OrElse TYP = "SQLVIEW" OrElse TYP = "SQLVIEWM" OrElse TYP = "SQLSCRV" Then
            If RecentObject.SEQUELvariables.count > 0 Then
                ' A "P" suffix marks scripts and views that carry variables; for example,
                ' "SQLVIEW" becomes "SQLVIEWP".
                TYP &= "P"
            End If
        End If

        Dim dtNow As DateTime = Now
        ' The record fields are library, name, type code, the current time as converted with the
        ' current culture's date format, and description, separated by carriage returns. Readers
        ' split on vbCr and use the first two fields as the record's identity.
        obj = objLib & vbCr & objNam & vbCr & TYP & vbCr & dtNow & vbCr & objDesc ' add a fourth item - a time stamp
        tmpValues = GetRecentObjectsArray(SubKeySystem)

        MRU = GetMRUlist(SubKeySystem)

        ' An existing record with the same library and name, compared case-sensitively, is moved
        ' to the front. Its letter is taken out of the MRU string and prepended, and its value is
        ' rewritten with the new record and time. With MRU "abcd" and a match at position 3, the
        ' letter "c" gives "cabd".
        For lc = 1 To UBound(tmpValues)

            TmpVal = Split(tmpValues(lc), vbCr)

            If StrComp(TmpVal(0).ToString & TmpVal(1).ToString, objLib & objNam, CompareMethod.Binary) = 0 Then
                key = Mid(MRU, lc, 1)
                MRU = Trim(key & Left(MRU, lc - 1) & Mid(MRU & " ", lc + 1))
                RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                RegKey.SetValue(key, obj)
                SaveMRUlistNew(SubKey, MRU)
                bAlreadyThere = True
                RegKey.Close()
            End If

        Next lc

        If Not bAlreadyThere Then
            ' A new record takes the first letter from "a" to "z" that is not yet in the MRU
            ' string; with MRU "cab" that is "d", and the list becomes "dcab". If all 26 letters
            ' are in use, the loop finishes on "z", and that value is overwritten.
            key = "a"
            For lc = 97 To 122
                key = Chr(lc)
                If InStr(1, MRU, key, CompareMethod.Text) = 0 Then
                    Exit For
                End If
            Next
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
            ' A missing subkey skips the write. Otherwise the new letter is prepended, and
            ' TrimRecentListQty cuts the list to the configured length, deleting the values of
            ' letters dropped from the end.
            If Not RegKey Is Nothing Then ' #5930

                RegKey.SetValue(key, obj)

                GetRecentQty()    ' Make sure the Recent list quantity is updated in case they recently changed it on the options page
                MRU = key & MRU
                SaveMRUlistNew(SubKey, MRU)
                RegKey.Close()
                TrimRecentListQty(SubKey)
            End If
        End If

        ' Eliminate unnecessary loads
        If Not frmExplorer Is Nothing Then
            ' The explorer's list is reloaded only when that form is loaded and its second tab is
            ' selected.
            If frmExplorer.isLoaded Then
                If frmExplorer.tabExplorer.SelectedIndex = 1 Then
                    frmExplorer.LoadRecent()
                End If
            End If
        End If

        ' LastUsed screen does only work if the Explorer is connected

        Dim msg As String = "modRegistry: SaveRecent before updateObjectLastUsed"
        DebugPrint(msg)


        ' When asked, last-used dates are updated on the host for the object, and also for the
        ' related view and table collected above when they differ from it.
        If updateLastUsed Then
            updateObjectLastUsed(RecentObject.SEQUELconnection, objLib, objNam)
            If Len(viewNam) > 0 Then
                If objLib <> viewLib Or objNam <> viewNam Then
                    updateObjectLastUsed(RecentObject.SEQUELconnection, (viewLib), viewNam)
                End If
            End If
            If Len(tblNam) > 0 Then
                If objLib <> tblLib Or objNam <> tblNam Then
                    updateObjectLastUsed(RecentObject.SEQUELconnection, (tblLib), tblNam)
                End If
            End If
        End If

        ' now same thing for Repo.
        ' save all queries and reports of the repository to recent files.

        If ActiveConnections.Mode = SEQUELconnections.enum_mode.repository AndAlso RecentObject.RepositoryFileName <> "" Then

            ' In repository mode the same move-to-front scheme runs again, under a key built from
            ' the server's GetSwsUrl result and the repository name. Records are identified by
            ' short path and file name, joined as "path/file" and compared ignoring case.
            bAlreadyThere = False

            obj = RecentObject.RepositoryFilePathShort & vbCr & RecentObject.RepositoryFileName & vbCr & TYP & vbCr & dtNow & vbCr & objDesc

            SubKey = "SOFTWARE\SEQUEL ViewPoint\SequelWebServer\" & ActiveConnections.SwsServer.GetSwsUrl() & "\" & RecentObject.SEQUELconnection.SwsRepository.name

            tmpValues = GetRecentObjectsArrayRepo(SubKey)

            MRU = GetMRUlistRepo(SubKey)

            For lc = 1 To UBound(tmpValues)
                TmpVal = Split(tmpValues(lc), vbCr)

                If StrComp(TmpVal(0).ToString & "/" & TmpVal(1).ToString, RecentObject.RepositoryFilePathShort & "/" & RecentObject.RepositoryFileName, CompareMethod.Text) = 0 Then
                    key = Mid(MRU, lc, 1)
                    MRU = Trim(key & Left(MRU, lc - 1) & Mid(MRU & " ", lc + 1))
                    RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                    RegKey.SetValue(key, obj)
                    SaveMRUlistNew(SubKey, MRU)
                    bAlreadyThere = True
                    RegKey.Close()
                End If
            Next lc

            If Not bAlreadyThere Then
                key = "a"
                For lc = 97 To 122
                    key = Chr(lc)
                    If InStr(1, MRU, key, CompareMethod.Text) = 0 Then
                        Exit For
                    End If
                Next

                RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                If Not RegKey Is Nothing Then   ' #5930
                    RegKey.SetValue(key, obj)

                    MRU = key & MRU
                    SaveMRUlistNew(SubKey, MRU)
                    RegKey.Close()

                    TrimRecentListQty(SubKey)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Cuts a recent list down to RecentQty letters, using GetRecentQty when -1 is passed. It
    ''' deletes the values of the removed letters and saves the shortened MRU string; for example,
    ''' MRU "cabde" with 3 deletes values d and e and saves "cab". A letter whose value is already
    ''' gone is passed over by the inner catch.
    ''' </summary>
    Public Sub TrimRecentListQty(ByVal RecentRegKey As String, Optional ByVal RecentQty As Integer = -1)

        Dim objT As RegistryKey
        Dim MRU As String = ""
        Dim toTrim As String = ""

        Try
            objT = Registry.CurrentUser.OpenSubKey(RecentRegKey, True)
            If objT IsNot Nothing Then
                MRU = CStr(objT.GetValue("MRUList"))
                If RecentQty = -1 Then RecentQty = GetRecentQty()

                If RecentQty < Len(MRU) Then
                    toTrim = Mid(MRU, RecentQty + 1)
                    For i As Integer = 1 To Len(toTrim)
                        Try
                            objT.DeleteValue(Mid(toTrim, i, 1))
                        Catch ex As Exception
                        End Try
                    Next
                End If
                ' Left with a count at or above the string's length returns the whole string, so
                ' when no trimming was needed the list is rewritten unchanged.
                MRU = Left(MRU, RecentQty)
                SaveMRUlistNew(RecentRegKey, MRU)
                objT.Close()

            End If
        Catch ex As Exception
            DebugPrint("Error in TrimRecentListQty - " & RecentRegKey)
            DebugPrint(ex.Message)
        Finally
            If objT IsNot Nothing Then objT.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Asks the host to update an object's last-used date with a CALL command; a non-zero return
    ''' from RunAS400Command is treated as failure and only logged. On success, if the explorer
    ''' shows extended object info in host mode for the same library, the object's row is refreshed.
    ''' </summary>
    Public Sub updateObjectLastUsed(ByRef tmpCon As SEQUELconnection, ByRef objLib As String, ByRef objNam As String)

        Dim tmpStr As String = ""
        ' Name and library each become exactly 10 characters: apostrophes are removed, nine blanks
        ' are appended and the first 10 characters are kept. "ABC" and "LIB" give "ABC       LIB
        ' ", and longer names are cut at 10.
        tmpStr = "CALL LIUSEDT ('" & Left(Replace(objNam, "'", "") & "         ", 10) & Left(Replace(objLib, "'", "") & "         ", 10) & "' "
        tmpStr += "*USRSPC '       ')"

        Dim lvi As ListViewItem = Nothing
        ' Eliminate unnecessary loads
        If tmpCon.RunAS400Command(tmpStr, False) = 0 Then
            Dim msg As String = "updateObjectaLastUsed 1"
            DebugPrint(msg)
            msg = "modRegistry: updateObjectLastUsed: Updated last used date for " & objLib & "/" & objNam
            DebugPrint(msg)

            msg = "updateObjectaLastUsed 2"
            DebugPrint(msg)

            msg = "frmExplorer.isLoaded = " & CStr(frmExplorer.isLoaded)
            DebugPrint(msg)

            If frmExplorer.isLoaded Then
                Try
                    If frmExplorer.ExtendedObjectInfoLevel > 0 And (ActiveConnections.Mode = SEQUELconnections.enum_mode.host) Then
                        msg = "updateObjectLastUsed: extendedobjectinfolevel > 0"
                        DebugPrint(msg)

                        Try
                            ' When the explorer's open library differs from objLib, the object's
                            ' row is not listed, so the method stops; an error in this comparison
                            ' is ignored and the search goes on.
                            If StrComp((frmExplorer.LibraryNode.Text), (objLib), CompareMethod.Text) <> 0 Then
                                msg = "modRegistry: updateObjectLastUsed: library isn't open"
                                DebugPrint(msg)

                                Exit Sub
                            End If

                        Catch

                        End Try

                        frmExplorer.txtExplorerMessage.Visible = False 'bug 3150 after sorting and changing the date format last used column was full of messages.

                        For Each lvi In frmExplorer.lvwObjects.Items

                            If StrComp(lvi.Text, objNam, CompareMethod.Text) = 0 Then
                                msg = "modRegistry: updateObjectLastUsed: found item " & objNam
                                DebugPrint(msg)
                                Exit For
                            End If

                        Next


                        ' lvi is declared outside the loop, so when no item matched it still holds
                        ' the last item visited; its name is therefore checked again before the
                        ' row is refreshed.
                        If lvi Is Nothing OrElse StrComp(lvi.Text, objNam, CompareMethod.Text) <> 0 Then Exit Sub

                        msg = "modRegistry: updateObjectLastUsed: getextendedobjectinfo " & objLib & "/" & objNam
                        DebugPrint(msg)

                        frmExplorer.getExtendedObjectInfo(lvi, objLib, objNam, False, False, True)

                    End If

                Catch ex As Exception
                End Try

            End If

        Else
            Dim msg As String = "modRegistry: updateObjectLastUsed: Failed to update last used date for " & objLib & "/" & objNam
            DebugPrint(msg)
        End If

    End Sub

    Public Sub SaveRptShowAvailableFields(ByRef bValue As Boolean)

        Dim sValue As String = ""
        sValue = bValue

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("RptShowAvailableFields", sValue)
        Catch
            DebugPrint("modRegistry_SaveRptShowAvailableFields failed")
        End Try

    End Sub

    Public Sub SaveRptShowFieldNames(ByRef bValue As Boolean)

        Dim sValue As String = ""
        sValue = bValue

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("RptShowFieldNames", sValue)
        Catch
            DebugPrint("modRegistry_SaveRptShowFieldNames failed")
        End Try
    End Sub

    Public Sub SaveRptShowGrid(ByRef bValue As Boolean)

        Dim sValue As String = ""
        sValue = bValue

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("RptShowGrid", sValue)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveRptShowGrid failed")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the flags as decimal text, which GetShowFieldPropFlags reads back with CShort before
    ''' its 2048 and 512 adjustment.
    ''' </summary>
    Public Sub SaveShowFieldPropFlags(ByRef tmpShowFieldFlag As Short)

        Dim strValue As String = ""

        strValue = tmpShowFieldFlag

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ShowFieldProperties", strValue)
        Catch
            DebugPrint("modRegistry_SaveShowFieldPropFlags failed")
        End Try

    End Sub

    Public Sub SaveShowFilePropFlags(ByRef tmpShowFlag As Short)

        Dim strValue As String = ""
        strValue = tmpShowFlag

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("ShowInFieldList", strValue)
        Catch ex As Exception
            DebugPrint("modRegistry_SaveShowFilePropFlags failed")
        End Try

    End Sub

    Public Sub SaveSortFilePropFlags(ByRef tmpSortFlag As Short)

        Dim strValue As String = ""
        strValue = tmpSortFlag

        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", True).SetValue("SortFieldList", strValue)
        Catch
            DebugPrint("modRegistry_SaveSortFilePropFlags failed")
        End Try

    End Sub

    ''' <summary>
    ''' Check whether Crystal Reports 2011 is installed on the system.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function CrystalReports2011Installed() As Boolean

        ' Like the three functions after it, this only returns a flag already held on
        ' ActiveConnections; no registry value is read here.
        Return ActiveConnections.CrystalReports2011Installed

    End Function

    ''' <summary>
    ''' Check whether Crystal Report is installed on the system.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function CrystalReportOptionInstalled() As Boolean

        Return ActiveConnections.CrystalReportOptionInstalled

    End Function

    ''' <summary>
    ''' Check whether Administrator is installed on the system.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function AdministratorInstalled() As Boolean

        Return ActiveConnections.AdministratorInstalled

    End Function

    ''' <summary>
    ''' Check whether Excel Plug-In is installed on the system.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function ExcelPlugInInstalled() As Boolean

        Return ActiveConnections.ExcelPlugInInstalled

    End Function

    ' Adding ability to test whether to run the new Dashboards.
    Public Function UseLegacyDashboards() As Boolean

        Dim bResult As Boolean
        Dim strResult As String
        Dim tmpStr As String

        strResult = ""
        Try

            strResult = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SEQUEL ViewPoint\General", False).GetValue("UseLegacyDashboards")

            If Not strResult Is Nothing Then
                tmpStr = "modRegistry_UseLegacyDashboards = " & strResult
                DebugPrint(tmpStr)

                ' CBool accepts "True" or "False" and numeric text, where 0 means False and any
                ' other number True. A missing value, a missing key or text CBool rejects leaves
                ' the result False.
                bResult = CBool(strResult)
            End If

        Catch ex As Exception
            tmpStr = "modRegistry_UseLegacyDashboards failed: " & ex.Message.ToString
            DebugPrint(tmpStr)

            bResult = False
        End Try

        Return bResult

    End Function

    ' Now unconditionally using the Legacy Grid due to the newer grid being unstable.
    Public Function UseLegacyDataGrid() As Boolean

        Dim bResult As Boolean

        bResult = True

        Return bResult

    End Function

End Module
