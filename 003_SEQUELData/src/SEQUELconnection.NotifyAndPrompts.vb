' Bridges the host application to the rest of the program and to remote programs on a System i
' host. The two notify methods forward host callbacks as .NET events while Connections.COMFormHwnd
' holds the calling form's handle. Most of the remaining members run host operations: the
' interactive command prompter, the QUSROBJD object-description call and the general CallPgm
' routine. GetObjectDescription and CallPgm share the system handle hRCSystemHandle and serialize
' on the _callPrmLock monitor, so only one remote call runs at a time. Failures come back either
' as "ERROR:" strings or as raised errors, depending on the member.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports SEQUEL.Data.Logging
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Common.Images
Imports SequelParserInterop

Partial Public Class SEQUELconnection
    Inherits System.MarshalByRefObject

    ''' <summary>
    ''' Publishes the caller's form handle in Connections.COMFormHwnd only while designerEvent
    ''' handlers run, then resets it to 0 so later code never sees a stale handle.
    ''' </summary>
    Public Sub designerNotify(ByRef eventName As String, ByRef COMFormHwnd As Integer, Optional ByRef data1 As Object = Nothing, Optional ByRef data2 As Object = Nothing, Optional ByRef data3 As Object = Nothing, Optional ByRef data4 As Object = Nothing, Optional ByRef data5 As Object = Nothing)
        Connections.COMFormHwnd = COMFormHwnd
        Try
            ' A COM caller that omits an optional argument passes System.Reflection.Missing rather
            ' than Nothing, so each slot is normalized before handlers see it.
            If TypeOf data1 Is System.Reflection.Missing Then data1 = Nothing
            If TypeOf data2 Is System.Reflection.Missing Then data2 = Nothing
            If TypeOf data3 Is System.Reflection.Missing Then data3 = Nothing
            If TypeOf data4 Is System.Reflection.Missing Then data4 = Nothing
            If TypeOf data5 Is System.Reflection.Missing Then data5 = Nothing
            ' Any exception thrown by a handler is swallowed by the empty Catch, so the caller
            ' never sees handler failures, and the reset to 0 below still runs.
            RaiseEvent designerEvent(eventName, COMFormHwnd, data1, data2, data3, data4, data5)
        Catch ex As Exception
        End Try
        Connections.COMFormHwnd = 0
    End Sub

    ''' <summary>
    ''' Works the same way as designerNotify, except that the handle is not passed to handlers: they
    ''' receive only the event name and four data values, packed into an object array.
    ''' </summary>
    Public Sub pdfOverlayNotify(ByRef eventName As String, ByVal COMFormHwnd As Integer, Optional ByRef data1 As Object = Nothing, Optional ByRef data2 As Object = Nothing, Optional ByRef data3 As Object = Nothing, Optional ByRef data4 As Object = Nothing)
        Connections.COMFormHwnd = COMFormHwnd
        Try
            If TypeOf data1 Is System.Reflection.Missing Then data1 = Nothing
            If TypeOf data2 Is System.Reflection.Missing Then data2 = Nothing
            If TypeOf data3 Is System.Reflection.Missing Then data3 = Nothing
            If TypeOf data4 Is System.Reflection.Missing Then data4 = Nothing
            modCommon.RaiseEvent_(pdfOverlayEventEvent, New Object() {eventName, data1, data2, data3, data4})
        Catch ex As Exception
        End Try
        Connections.COMFormHwnd = 0
    End Sub

    ''' <summary>
    ''' Builds a fresh array from the VPTDYNFLTR table in the product library on every read. Element
    ''' 0 is left empty, and the field names start at index 1.
    ''' </summary>
    Public ReadOnly Property DynamicFilterFields() As String()
        Get

            On Error GoTo GetError
            Dim i As Short
            Dim sSQLtext As String
            Dim rsDynamicFilters As SEQUEL.Data.Ado.Recordset
            ' Starting with one empty slot means a table with no rows, or a failed query, still
            ' yields a one-element array rather than Nothing.
            ReDim DynamicFilterFields(0)

            sSQLtext = "SELECT dynfld FROM " & sProdLib & ".VPTDYNFLTR VPTDYNFLTR"
            rsDynamicFilters = ADOConnection2.Execute(sSQLtext)

            While Not rsDynamicFilters.EOF
                ' i grows before each ReDim Preserve, so with two rows the array ends with three
                ' elements and the names are at indices 1 and 2.
                i = i + 1
                ReDim Preserve DynamicFilterFields(i)
                DynamicFilterFields(i) = Ucase400(rsDynamicFilters.Fields(0))
                rsDynamicFilters.MoveNext()
            End While

' Both normal completion and the error handler pass through here, so the recordset is closed and
' whatever rows were read before a failure are still returned.
CleanUp:

            If Not rsDynamicFilters Is Nothing Then rsDynamicFilters.Close()
            DynamicFilterFields = Compatibility.VB6.CopyArray(DynamicFilterFields)

            Exit Property

' Errors are not reported; the GoTo turns any failure into a partial or empty result.
GetError:

            GoTo CleanUp

        End Get
    End Property

    Public ReadOnly Property SEQUELproductLibrary() As String
        Get
            SEQUELproductLibrary = mvarSEQUELproductLibrary
        End Get
    End Property

    Public Function DisplayCommandPrompterNew(ByRef command As String) As Boolean

        System.Windows.Forms.MessageBox.Show("Display the Java Command Prompter")

    End Function

    ''' <summary>
    ''' Reports problems by returning text that starts with "ERROR:" instead of raising, so callers
    ''' must check for that prefix. When the user cancels, the unedited command is returned.
    ''' </summary>
    Public ReadOnly Property CommandPrompt(ByVal sCmd As String) As String
        Get
            Dim server_message_size As Integer
            Dim length As Integer
            Dim sBuffer As String
            Dim rc As Integer
            Dim RCText As String
            Dim handle As Integer
            Dim sEvent As String

            On Error GoTo DisplayCommandPrompterError

            'check that the cwbunapi library exists
            If Not LibraryExists("cwbunapi.dll", rc, RCText) Then
                sEvent = "SEQUELconnection_CommandPrompt: " & rc & ": " & RCText
                DebugPrint(sEvent, True)
                CommandPrompt = "ERROR: The command prompting DLL (cwbunapi.dll) was not found on your PC."
                Exit Property
            End If

            sBuffer = Trim(sCmd)
            ' The prompter edits the command in place, so the buffer is padded to 32768
            ' characters. For example, "  DSPLIB QGPL " trims to 11 characters and receives 32757
            ' trailing spaces.
            sBuffer = sBuffer & Space(32768 - Len(sBuffer))
            ' A handle is requested on every read for the current system; a nonzero rc ends the
            ' read with an error string naming that system.
            rc = Communication.GetSystemHandle(sCurrentSystem, "CmdPrompt", handle)
            If rc = 0 Then
                'display the command prompter
                rc = Communication.DisplayCommandPrompter(handle, 3, sBuffer, length, server_message_size)

                ' On success the buffer holds the edited command, and Trim removes the padding.
                If rc = 0 Then
                    CommandPrompt = Trim(sBuffer)
                    Exit Property
                Else
                    'check for a user request to exit out of the Command Prompter
                    If rc = 6401 Then
                        CommandPrompt = sCmd
                        Exit Property
                    ElseIf rc = 6402 Then
                        CommandPrompt = sCmd
                        Exit Property
                    End If
                End If
            Else
                sEvent = "SEQUELconnection_CommandPrompt: GetSystemHandle failed with RC=" & rc & " for system: " & sCurrentSystem
                DebugPrint(sEvent, True)
                CommandPrompt = "ERROR: The command prompter failed to get a system handle with a return code of " & rc & " for system: " & sCurrentSystem
                Exit Property
            End If

' Reached both through On Error and by fall-through when the prompter returns any nonzero rc other
' than 6401 or 6402, so rc in the message may be the prompter's own code.
DisplayCommandPrompterError:

            sEvent = "SEQUELconnection_CommandPrompt: DisplayCommandPrompter failed with RC=" & rc & " for command: " & sCmd & vbNewLine & _
                    Err.Number.ToString() & " " & Err.Description
            DebugPrint(sEvent, True)
            CommandPrompt = "ERROR: The command prompter failed with a return code of " & rc & " for command: " & sCmd
            Exit Property

        End Get
    End Property

    Public ReadOnly Property EmailLibrary() As String
        Get
            EmailLibrary = mvarEmailLib
        End Get
    End Property

    Public ReadOnly Property DQLibrary() As String
        Get
            DQLibrary = sDQLibr
        End Get
    End Property

    Public ReadOnly Property DQName() As String
        Get
            DQName = sDQName
        End Get
    End Property

    ''' <summary>
    ''' Exposes the same system handle that GetObjectDescription and CallPgm pass to cwbRC_CallPgm.
    ''' </summary>
    Public ReadOnly Property ClientAccessRCSystemHandle() As Integer
        Get
            ClientAccessRCSystemHandle = hRCSystemHandle
        End Get
    End Property

    ''' <summary>
    ''' Calls QUSROBJD on the host through a program handle created once and kept in Static locals,
    ''' then unpacks the 572-byte receiver into an OS400ObjDesc. If the call fails, it deletes that
    ''' handle and raises vbObjectError + rc with Connections.errorText.
    ''' </summary>
    Public Function GetObjectDescription(ByRef sLibrary As String, _
                                         ByRef sObject As String, _
                                         ByRef sObjType As String, _
                                         ByRef fmt As ObjectDetail) As OS400ObjDesc

        ' Static locals in an instance method persist per connection object, so the handle and its
        ' parameter buffers are reused on every call after the first.
        Static hObjDescPgmHandle As Integer
        Static UBoolOutBuffer(4) As Byte
        Static UsoOutBuffer(8) As Byte
        Static MbrOutBuffer(20) As Byte
        Static RtvObjType(10) As Byte
        Static EntLongOutBuffer(572) As Byte
        Static Mbrd0200OutBuffer(15) As Byte

        Dim oFixed As Compatibility.VB6.FixedLengthString
        Dim rtnobj As SEQUELconnection.OS400ObjDesc
        Dim objType As String
        Dim ObjNameLib As String
        Dim RtnSize, ObjSize, ASPnum, SavSequence, DayUsed As Integer
        Dim ObjSizeUnit, ObjSizeMult, SaveSizeUnit, SaveSizeMult As Integer
        Dim dStartTime As Date

        Try
            '           Program parameters:
            '               objd0400:
            '                   1 = 572 byte return variable;              length Output         572 Binary 4
            '               Output Format Name, OBJD0400                           result 572 byte AlphaNum    8
            '               Object Name & Object Library, all blanks          qualified obj 20 byte AlphaNum   20
            '               Object Type e.g. *LIB, *PGM, etc.                      obj type 10 byte AlphaNum   10

            oFixed = New Compatibility.VB6.FixedLengthString(10)

            dStartTime = Now

            ' Waits for the shared call lock and pumps Windows messages while waiting, so the UI
            ' stays responsive. After more than two minutes it throws "Call program timeout".
            While Not System.Threading.Monitor.TryEnter(_callPrmLock)

                ' The thread has been waiting for more than 2 minutes - throw an error
                If DateDiff(DateInterval.Minute, dStartTime, Now) > 2 Then
                    Throw New Exception("Call program timeout")
                End If

                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            End While

            ' A zero handle means first use or an earlier failure, so the program and its five
            ' parameters are defined in the order QUSROBJD expects. Any failure jumps to
            ' ErrorExit.
            If hObjDescPgmHandle = 0 Then
                rc = RemoteCommand.cwbRC_CreatePgm("QUSROBJD", "*LIBL", hObjDescPgmHandle)
                If rc = 0 Then
                    rc = RemoteCommand.cwbRC_AddParm(hObjDescPgmHandle, 2, 572, EntLongOutBuffer(0))
                    rc = RemoteCommand.cwbRC_AddParm(hObjDescPgmHandle, 1, 4, UBoolOutBuffer(0))
                    rc = RemoteCommand.cwbRC_AddParm(hObjDescPgmHandle, 1, 8, UsoOutBuffer(0))
                    rc = RemoteCommand.cwbRC_AddParm(hObjDescPgmHandle, 1, 20, MbrOutBuffer(0))
                    rc = RemoteCommand.cwbRC_AddParm(hObjDescPgmHandle, 1, 10, RtvObjType(0))
                    If rc <> 0 Then
                        GoTo ErrorExit
                    End If
                Else
                    GoTo ErrorExit
                End If
            Else
                ' On later calls, the existing parameter slots 0 to 4 are re-pointed at the same
                ' buffers rather than being added again.
                rc = RemoteCommand.cwbRC_SetParm(hObjDescPgmHandle, 0, 2, 572, EntLongOutBuffer(0))
                rc = RemoteCommand.cwbRC_SetParm(hObjDescPgmHandle, 1, 1, 4, UBoolOutBuffer(0))
                rc = RemoteCommand.cwbRC_SetParm(hObjDescPgmHandle, 2, 1, 8, UsoOutBuffer(0))
                rc = RemoteCommand.cwbRC_SetParm(hObjDescPgmHandle, 3, 1, 20, MbrOutBuffer(0))
                rc = RemoteCommand.cwbRC_SetParm(hObjDescPgmHandle, 4, 1, 10, RtvObjType(0))
            End If

            ' Each name is padded or cut to 10 characters and uppercased unless it starts with a
            ' quote. For example, "myfile" in "qgpl" becomes "MYFILE    QGPL      " (20
            ' characters).
            oFixed.Value = sObject
            If Left(oFixed.Value, 1) <> """" Then
                oFixed.Value = Ucase400(oFixed.Value)
            End If
            ObjNameLib = oFixed.Value
            oFixed.Value = sLibrary
            If Left(oFixed.Value, 1) <> """" Then
                oFixed.Value = Ucase400(oFixed.Value)
            End If
            ObjNameLib = ObjNameLib & oFixed.Value

            ' The host receives EBCDIC bytes, so the qualified name and type are converted into
            ' their fixed-size buffers.
            ConvertToEBCDICBytes(ObjNameLib, MbrOutBuffer, 0)
            oFixed.Value = UCase(sObjType)
            ConvertToEBCDICBytes(oFixed.Value, RtvObjType, 0)
            Select Case fmt
                Case ObjectDetail.objd0100
                    oFixed.Value = "OBJD0100"
                Case ObjectDetail.objd0200
                    oFixed.Value = "OBJD0200"
                Case ObjectDetail.objd0300
                    oFixed.Value = "OBJD0300"
                Case ObjectDetail.objd0400
                    oFixed.Value = "OBJD0400"
            End Select
            ' If fmt matches none of the cases, oFixed still holds the object type from the step
            ' above, and its first 8 characters are sent as the format name.
            ConvertToEBCDICBytes(Left(oFixed.Value, 8), UsoOutBuffer, 0)

            ' The receiver length parameter is written as a 4-byte binary value of 572, matching
            ' the size of EntLongOutBuffer.
            toBin4(UBoolOutBuffer(0), 572)
            ' The receiver is cleared first so that bytes from the previous call cannot show
            ' through in fields a shorter format does not fill.
            Array.Clear(EntLongOutBuffer, 0, EntLongOutBuffer.Length)

            'check for and report warning/informational errormsg in errorHandle (18 character max)
            rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, hObjDescPgmHandle, Connections.errorHandle)
        Finally
            Try
                If System.Threading.Monitor.IsEntered(_callPrmLock) Then System.Threading.Monitor.Exit(_callPrmLock)
            Catch e As Exception
                System.Windows.Forms.MessageBox.Show("Error exiting thread in: GetObjectDescription - 1")
            End Try
        End Try

        ' Any nonzero rc from the program call skips the parsing and falls through to ErrorExit.
        If rc <> 0 Then
        Else
            RtnSize = CInt(toASCII11(EntLongOutBuffer(0)))
            ObjSize = CInt(toASCII11(EntLongOutBuffer(4)))
            ASPnum = CInt(toASCII11(EntLongOutBuffer(48)))
            ' The binary fields at offsets 248 and up are read only for the formats that include
            ' them; for other formats they stay 0.
            If fmt = ObjectDetail.objd0300 Or fmt = ObjectDetail.objd0400 Then
                SavSequence = CInt(toASCII11(EntLongOutBuffer(248)))
                If fmt = ObjectDetail.objd0400 Then
                    DayUsed = CInt(toASCII11(EntLongOutBuffer(468)))
                    ObjSizeUnit = CInt(toASCII11(EntLongOutBuffer(472)))
                    ObjSizeMult = CInt(toASCII11(EntLongOutBuffer(476)))
                    SaveSizeUnit = CInt(toASCII11(EntLongOutBuffer(564)))
                    SaveSizeMult = CInt(toASCII11(EntLongOutBuffer(568)))
                End If
            End If

            rtnobj.SzRtn = RtnSize
            rtnobj.SzAvl = ObjSize
            rtnobj.ASP = ASPnum
            rtnobj.SaveSequence = SavSequence
            rtnobj.DaysUsed = DayUsed
            rtnobj.ObjSizeUnit = ObjSizeUnit
            rtnobj.ObjSizeMult = ObjSizeMult
            rtnobj.SaveSizeUnit = SaveSizeUnit
            rtnobj.SaveSizeMult = SaveSizeMult

            ' Each text field is an EBCDIC slice at a fixed offset and length; for example, the
            ' object name occupies bytes 8 to 17.
            rtnobj.Name = ConvertEBCDICarray(EntLongOutBuffer, 8, 10)
            rtnobj.library = ConvertEBCDICarray(EntLongOutBuffer, 18, 10)
            rtnobj.Type = ConvertEBCDICarray(EntLongOutBuffer, 28, 10)
            rtnobj.RtnLib = ConvertEBCDICarray(EntLongOutBuffer, 38, 10)
            rtnobj.Owner = ConvertEBCDICarray(EntLongOutBuffer, 52, 10)
            rtnobj.Domain = ConvertEBCDICarray(EntLongOutBuffer, 62, 2)
            rtnobj.CrtDateTime = ConvertEBCDICarray(EntLongOutBuffer, 64, 13)
            rtnobj.ChgDateTime = ConvertEBCDICarray(EntLongOutBuffer, 77, 13)
            rtnobj.Attribute = ConvertEBCDICarray(EntLongOutBuffer, 90, 10)
            ' Nulls in the 50-byte text description are replaced by spaces so the string can be
            ' displayed.
            rtnobj.Text = Replace(ConvertEBCDICarray(EntLongOutBuffer, 100, 50), vbNullChar, " ") & ""
            rtnobj.SrcFile = ConvertEBCDICarray(EntLongOutBuffer, 150, 10)
            rtnobj.SrcLib = ConvertEBCDICarray(EntLongOutBuffer, 160, 10)
            rtnobj.SrcMbr = ConvertEBCDICarray(EntLongOutBuffer, 170, 10)
            rtnobj.SrcDateTime = ConvertEBCDICarray(EntLongOutBuffer, 180, 13)
            rtnobj.SaveDateTime = ConvertEBCDICarray(EntLongOutBuffer, 193, 13)
            rtnobj.RestoreDateTime = ConvertEBCDICarray(EntLongOutBuffer, 206, 13)
            rtnobj.Creator = ConvertEBCDICarray(EntLongOutBuffer, 219, 10)
            rtnobj.CreatorSystem = ConvertEBCDICarray(EntLongOutBuffer, 229, 8)
            rtnobj.ResetDate = ConvertEBCDICarray(EntLongOutBuffer, 237, 7)
            rtnobj.Storage = ConvertEBCDICarray(EntLongOutBuffer, 252, 10)
            rtnobj.SaveCommand = ConvertEBCDICarray(EntLongOutBuffer, 262, 10)
            rtnobj.SaveVolume = ConvertEBCDICarray(EntLongOutBuffer, 272, 10)
            rtnobj.SaveDevice = ConvertEBCDICarray(EntLongOutBuffer, 343, 10)
            rtnobj.SaveFile = ConvertEBCDICarray(EntLongOutBuffer, 353, 10)
            rtnobj.SaveFLib = ConvertEBCDICarray(EntLongOutBuffer, 363, 10)
            rtnobj.SaveLabel = ConvertEBCDICarray(EntLongOutBuffer, 373, 17)
            rtnobj.SystemLevel = ConvertEBCDICarray(EntLongOutBuffer, 390, 9)
            rtnobj.Compiler = ConvertEBCDICarray(EntLongOutBuffer, 399, 16)
            rtnobj.ObjectLevel = ConvertEBCDICarray(EntLongOutBuffer, 415, 8)
            rtnobj.UserChanged = ConvertEBCDICarray(EntLongOutBuffer, 423, 1)
            rtnobj.LicenseProgram = ConvertEBCDICarray(EntLongOutBuffer, 424, 16)
            rtnobj.PTF = ConvertEBCDICarray(EntLongOutBuffer, 440, 10)
            rtnobj.APAR = ConvertEBCDICarray(EntLongOutBuffer, 450, 10)
            rtnobj.LastUsedDate = ConvertEBCDICarray(EntLongOutBuffer, 460, 7)
            rtnobj.UsageUpdated = ConvertEBCDICarray(EntLongOutBuffer, 467, 1)
            rtnobj.Compressed = ConvertEBCDICarray(EntLongOutBuffer, 480, 1)
            rtnobj.AllowPgmChange = ConvertEBCDICarray(EntLongOutBuffer, 481, 1)
            rtnobj.PgmChanged = ConvertEBCDICarray(EntLongOutBuffer, 482, 1)
            rtnobj.UserAttribute = ConvertEBCDICarray(EntLongOutBuffer, 483, 10)
            rtnobj.ASPOverflow = ConvertEBCDICarray(EntLongOutBuffer, 493, 1)
            rtnobj.SaveActiveDateTime = ConvertEBCDICarray(EntLongOutBuffer, 494, 13)
            rtnobj.ObjAudit = ConvertEBCDICarray(EntLongOutBuffer, 507, 10)
            rtnobj.PrimaryGroup = ConvertEBCDICarray(EntLongOutBuffer, 517, 10)
            rtnobj.JrnStatus = ConvertEBCDICarray(EntLongOutBuffer, 527, 1)
            rtnobj.JrnName = ConvertEBCDICarray(EntLongOutBuffer, 528, 10)
            rtnobj.JrnLibrary = ConvertEBCDICarray(EntLongOutBuffer, 538, 10)
            rtnobj.JrnImages = ConvertEBCDICarray(EntLongOutBuffer, 548, 1)
            rtnobj.JrnOmit = ConvertEBCDICarray(EntLongOutBuffer, 549, 1)
            rtnobj.JrnDateTime = ConvertEBCDICarray(EntLongOutBuffer, 550, 13)
            rtnobj.Signed_Renamed = ConvertEBCDICarray(EntLongOutBuffer, 563, 1)

            GetObjectDescription = rtnobj
            Exit Function
        End If

' Setting the handle to 0 after deleting it makes the next call rebuild the program definition
' from scratch. The lock release is wrapped so that a failure there is only logged.
ErrorExit:

        Try
            System.Threading.Monitor.Exit(_callPrmLock)
        Catch e As Exception
            DebugPrint("Error exiting thread in: GetObjectDescription - 2", True)
        End Try
        RemoteCommand.cwbRC_DeletePgm(hObjDescPgmHandle)
        hObjDescPgmHandle = 0
        Err.Raise(vbObjectError + rc, , Connections.errorText)
    End Function

    Public Function ConvertName(ByRef strName As String) As String
        '
        'FUNCTION:  ConvertName
        '
        'INPUT PARMS:
        '     strName         - Input string potentially containing international
        '                       characters.
        'OUTPUT PARMS:
        '     ConvertName     - Returns cleaned up version of strName.
        '
        'DESCRIPTION:
        '     This function makes sure that names typed in by the user
        '   are converted to the proper characters for the current language.
        '     This may cause some diffculty if this application
        '   is moved between languages, but we feel that correct character
        '   strings should be used and set by the user.
        '

        '       Danish/Norwegian
        '       German/Austria
        '       UK English
        '       French
        '       Italian
        '       Portuguese
        '       Spanish
        '       Finnish/Swedish
        '       Yugoslavia

        Select Case mvarHostCCSID
            ' CCSIDs that are not listed leave the name unchanged. Because strName is ByRef, the
            ' caller's own variable also receives any replacements.
            Case 37, 1140       ' US/Canada
                ' none
            Case 273, 1141      ' Germany/Austria
                strName = Replace(strName, "@", "§")
            Case 277, 1142      ' Denmark/Norway
                ' For CCSID 277, "A$B#" becomes "AÅBÆ". The replaced characters never appear in
                ' the replacements, so the order of the Replace calls does not matter.
                strName = Replace(strName, "$", "Å")
                strName = Replace(strName, "#", "Æ")
                strName = Replace(strName, "@", "Ø")
            Case 278, 1122, 1143 ' Sweden/Finland
                strName = Replace(strName, "$", "Å")
                strName = Replace(strName, "#", "Ä")
                strName = Replace(strName, "@", "Ö")
            Case 280, 423, 1144 ' Italy
                strName = Replace(strName, "#", "£")
                strName = Replace(strName, "@", "§")
            Case 281     ' Japan
                strName = Replace(strName, "$", "¥")
            Case 282, 1078 ' Portugal
                strName = Replace(strName, "#", "Ã")
                strName = Replace(strName, "@", "Õ")
            Case 284, 1145 ' Spain/Latin America
                strName = Replace(strName, "#", "Ñ")
            Case 297, 1147 ' France
                strName = Replace(strName, "#", "£")
                strName = Replace(strName, "@", "à")
            Case 871, 1149 ' Iceland
                strName = Replace(strName, "@", "Ð")
        End Select
        ConvertName = strName
    End Function

    ''' <summary>
    ''' Calls the shared program handle hRCProgramHandle, using the 512-byte aDataParm and the
    ''' 19-byte aReturn prepared by the caller. When sReturnID is omitted, a nonblank return ID is
    ''' raised as an error. When a variable is passed, the ID is handed back in it instead.
    ''' </summary>
    Public Sub CallPgm(Optional ByRef sReturnID As String = "Missing")
        Dim sRtnID As String
        Dim sEvent As String
        Dim rc As Short
        Dim dStartTime As Date
        Dim dCurrentTime As Double

        Dim bufferString As String

        bufferString = New String(Chr(32), 100)
        ' This default text, the first 100 characters of the data parameter, is replaced on every
        ' failure path below.
        bufferString = ConvertEBCDICarray(aDataParm, 0, 100)

        Try
            dStartTime = Now

            ' Uses the same lock and two-minute timeout as GetObjectDescription, so the two
            ' routines never drive the host at the same time.
            While Not System.Threading.Monitor.TryEnter(_callPrmLock)

                ' The thread has been waiting for more than 2 minutes - throw an error
                If DateDiff(DateInterval.Minute, dStartTime, Now) > 2 Then
                    Throw New Exception("Call program timeout")
                End If

                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
            End While

            ' The SetParm return codes are overwritten by the call's result, so only rc from
            ' cwbRC_CallPgm is checked.
            rc = RemoteCommand.cwbRC_SetParm(hRCProgramHandle, 0, 3, 512, aDataParm(0))
            rc = RemoteCommand.cwbRC_SetParm(hRCProgramHandle, 1, 2, 19, aReturn(0))
            rc = RemoteCommand.cwbRC_CallPgm(hRCSystemHandle, hRCProgramHandle, Connections.errorHandle)
        Finally
            Try
                If System.Threading.Monitor.IsEntered(_callPrmLock) Then System.Threading.Monitor.Exit(_callPrmLock)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Error exiting thread in: CallPgm")
            End Try
        End Try

        If rc <> 0 Then
            sEvent = String.Format("SEQUELconnection_CallPgm after cwbRc_CallPgm: rc={0}", rc)
            DebugPrint(sEvent, True)
        End If

        ' Return code 4019 triggers ConnectRecovery, and its result replaces rc. The program call
        ' is not repeated here.
        If rc = 4019 Then
            sEvent = ""
            rc = ConnectRecovery(sEvent)
        End If

        If rc <> 0 Then
            bufferString = "Client access API cwbRC_CallPgm failed."
            If Err.Number Then
                bufferString = bufferString & vbCr & Err.Description
            End If
        Else
            ' A nonzero first byte in aReturn signals a message ID; it is read as the first 7
            ' EBCDIC characters and trimmed.
            If aReturn(0) > 0 Then
                sRtnID = Space(7)
                sRtnID = ConvertEBCDICarray(aReturn, 0, 7)
                sRtnID = Trim(sRtnID)
                ' The "Missing" default marks an omitted argument, so only callers that did not
                ' ask for the ID get it raised as an error.
                If sRtnID <> "" And sReturnID = "Missing" Then
                    'Error issued, get the error text now...
                    bufferString = ConvertEBCDICarray(aDataParm, 0, 256)
                    bufferString = String.Format("{0} - {1}{2}See System i joblog for details.", sRtnID, Trim(bufferString), vbCr)
                    ' The error text comes from the first 256 bytes of aDataParm. The code 9999
                    ' and the jump skip Connections.GetError, so that text is raised as it stands.
                    rc = 9999
                    GoTo ErrorExit1
                End If
            End If

            sReturnID = sRtnID
            Exit Sub
        End If

        sEvent = "SEQUELconnection_CallPgm ErrorExit"
        DebugPrint(sEvent, True)

        ' Only failures of the API call itself reach Connections.GetError, which is passed the
        ' message text and rc.
        Connections.GetError(bufferString, rc)

ErrorExit1:
        sEvent = String.Format("SEQUELconnection_CallPgm ErrorExit1: {0}", bufferString)
        DebugPrint(sEvent, True)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        'if there is a no-record error then do not raise it
        If rc <> 6015 Then
            Err.Raise(rc, , bufferString)
        Else
            sEvent = "SEQUELconnection_CallPgm ErrorExit1: signalling no records returned."
            DebugPrint(sEvent, True)
        End If
    End Sub

End Class
