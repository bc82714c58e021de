' Declares constants and CWBNL library entry points for language lookup, CCSID and code-page
' mapping, and text conversion, and wraps cwbNL_ConvertCodePages in two functions that convert
' between the CWBNL_CP_CLIENT_ANSI and CWBNL_CP_AS400 code pages. Each wrapper stages its data in
' a byte buffer, creates an error handle with Services.cwbSV_CreateErrHandle, and runs the
' conversion. On a nonzero return code it shows either the handle's first message text or the
' conversion's error count and first error position through safeMsgBox, then deletes the handle
' before returning. Output capacity comes from what the caller supplies, so the output array or
' string must be sized before the call.
Imports SEQUEL.Common.Utilities
Imports System.Runtime.InteropServices

Module NationalLanguage
    ''' <summary>
    ''' Base of the CWBNL return-code range; the error codes below sit above it, grouped by
    ''' hundreds: 61xx for conversion, 62xx for string tables and language settings, and 63xx for
    ''' locale tables.
    ''' </summary>
    Public Const CWBNL_START = 6000

    ''' <summary>
    ''' Typed Short so they can be passed directly as the Short resultLen parameter of the language
    ''' lookups.
    ''' </summary>
    Public Const CWBNL_MAX_NAME_SIZE As Short = 256
    Public Const CWBNL_MAX_PATH_SIZE As Short = 256

    ' code pages
    Public Const CWBNL_CP_AS400 As Short = 1
    Public Const CWBNL_CP_CLIENT_OEM As Short = 2 ' Deprecated in OS/2 and Linux
    Public Const CWBNL_CP_CLIENT_ANSI As Short = 3
    Public Const CWBNL_CP_CLIENT_UNICODE As Short = 1200 ' Deprecated, applies to Windows only
    Public Const CWBNL_CP_UTF8 As Short = 1208 ' client may use DB2 Universal Database 7.1 and higher.
    ''' <summary>
    ''' The generic client code page aliases the OEM value 2, not ANSI; the wrappers below pass
    ''' CWBNL_CP_CLIENT_ANSI explicitly.
    ''' </summary>
    Public Const CWBNL_CP_CLIENT As Short = CWBNL_CP_CLIENT_OEM

    Public Const CWBNL_ERR_CNV_UNSUPPORTED = 6101
    Public Const CWBNL_ERR_CNV_TBL_INVALID = 6102
    Public Const CWBNL_ERR_CNV_TBL_MISSING = 6103
    Public Const CWBNL_ERR_CNV_ERR_GET = 6104
    Public Const CWBNL_ERR_CNV_ERR_COMM = 6105
    Public Const CWBNL_ERR_CNV_ERR_SERVER = 6106
    Public Const CWBNL_ERR_CNV_ERR_STATUS = 6107
    Public Const CWBNL_ERROR_CONVERSION_INCOMPLETE_MULTIBYTE_INPUT_CHARACTER = 6108
    Public Const CWBNL_ERR_CNV_INVALID_SISO_STATUS = 6109
    Public Const CWBNL_ERR_CNV_INVALID_PAD_LENGTH = 6110
    Public Const CWBNL_ERR_STR_TBL_INVALID = 6201
    Public Const CWBNL_ERR_STR_TBL_MISSING = 6202
    Public Const CWBNL_ERR_STR_NOT_FOUND = 6203
    Public Const CWBNL_ERR_NLV_NO_CONFIG = 6204
    Public Const CWBNL_ERR_NLV_NO_SUBDIR = 6205
    Public Const CWBNL_DEFAULT_HOST_CCSID_USED = 6206
    Public Const CWBNL_ERR_LOC_TBL_INVALID = 6301
    Public Const CWBNL_ERR_LOC_TBL_MISSING = 6302
    Public Const CWBNL_ERR_LOC_NO_CONFIG = 6303
    Public Const CWBNL_ERR_LOC_NO_LOCPATH = 6304

    ''' <summary>
    ''' resultPtr is taken by reference so the first element of a byte array can be passed as the
    ''' output buffer, the same pattern the wrappers below use with cwbNL_ConvertCodePages;
    ''' resultLen is the Short size of that buffer.
    ''' </summary>
    Public Declare Function cwbNL_GetLang Lib "CWBNL" ( _
     ByVal mriBasePath As String, _
     ByRef resultPtr As Byte, _
     ByVal resultLen As Short, _
     ByRef requiredLen As Short, _
     ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbNL_SaveLang Lib "CWBNL" ( _
     ByVal lang As String, _
     ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbNL_GetLangName Lib "CWBNL" ( _
     ByVal lang As String, _
     ByRef resultPtr As Byte, _
     ByVal resultLen As Short, _
     ByRef requiredLen As Short, _
     ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbNL_GetLangPath Lib "CWBNL" ( _
     ByVal mriBasePath As String, _
     ByRef resultPtr As Byte, _
     ByVal resultLen As Short, _
     ByRef requiredLen As Short, _
     ByVal errorHandle As Integer) As Integer
    ''' <summary>
    ''' searchHandle is passed by reference here and again to cwbNL_FindNextLang, so a FindNext call
    ''' takes the handle that a FindFirst call filled in.
    ''' </summary>
    Public Declare Function cwbNL_FindFirstLang Lib "CWBNL" ( _
     ByVal mriBasePath As String, _
     ByRef resultPtr As Byte, _
     ByVal resultLen As Short, _
     ByRef requiredLen As Short, _
     ByRef searchHandle As Integer, _
     ByVal errorHandle As Integer) As Integer
    Public Declare Function cwbNL_FindNextLang Lib "CWBNL" ( _
     ByRef resultPtr As Byte, _
     ByVal resultLen As Short, _
     ByRef requiredLen As Short, _
     ByRef searchHandle As Integer, _
     ByVal errorHandle As Integer) As Integer


    '---------------------------------------------------------------------------
    'cwbNL_CCSIDToCodePage()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Returns the code page associated with CCSID.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_CCSIDToCodePage Lib "CWBNL" ( _
     ByVal CCSID As Integer, _
     ByRef codepage As Integer, _
     ByVal errorHandle As Integer) As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_CodePageToCCSID()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Returns the CCSID associated with a code page.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_CodePageToCCSID Lib "CWBNL" ( _
     ByVal CCSID As Integer, _
     ByRef codepage As Integer, _
     ByVal errorHandle As Integer) As Integer
    '---------------------------------------------------------------------------
    '  cwbNL_Convert()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Translates text from one code page to another code page using
    '     an existing converter.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_Convert Lib "CWBNL" ( _
     ByVal theConverter As Integer, _
     ByVal sourceLength As Integer, _
     ByVal targetLength As Integer, _
     ByRef sourceBuffer As Byte, _
     ByRef targetBuffer As Byte, _
     ByRef numberOfErrors As Integer, _
     ByRef firstErrorIndex As Integer, _
     ByRef requiredLen As Integer, _
     ByVal errorHandle As Integer) As Integer

    ''' <summary>
    ''' Binds to the same native cwbNL_Convert entry point under another name, declaring both
    ''' buffers as ByVal String instead of byte references.
    ''' </summary>
    Declare Function cwbNL_ConvertS Lib "CWBNL" Alias "cwbNL_Convert" _
     ( _
     ByVal theConverter As Integer, _
     ByVal sourceLength As Integer, _
     ByVal targetLength As Integer, _
     ByVal sourceBuffer As String, _
     ByVal targetBuffer As String, _
     ByRef numberOfErrors As Integer, _
     ByRef firstErrorIndex As Integer, _
     ByRef requiredLen As Integer, _
     ByVal errorHandle As Integer _
     ) _
     As Integer


    '  Purpose: Translates text from one code page to another code page using
    '     an existing converter.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_ConvertBS Lib "CWBNL" Alias "cwbNL_Convert" _
     ( _
     ByVal theConverter As Integer, _
     ByVal sourceLength As Integer, _
     ByVal targetLength As Integer, _
     ByRef sourceBuffer As Byte, _
     ByVal targetBuffer As String, _
     ByRef numberOfErrors As Integer, _
     ByRef firstErrorIndex As Integer, _
     ByRef requiredLen As Integer, _
     ByVal errorHandle As Integer _
     ) _
     As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_ConvertCodePages()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Translates text from one code page to another code page without
    '     first creating a converter.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_ConvertCodePages Lib "CWBNL" ( _
     ByVal sourceCodePage As Integer, _
     ByVal targetCodePage As Integer, _
     ByVal sourceLength As Integer, _
     ByVal targetLength As Integer, _
     ByRef sourceBuffer As Byte, _
     ByRef targetBuffer As Byte, _
     ByRef numberOfErrors As Integer, _
     ByRef positionOfFirstError As Integer, _
     ByRef requiredLen As Integer, _
     ByVal errorHandle As Integer) As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_CreateConverter()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Creates a converter to translate text from one code page
    '     to another code page.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_CreateConverter Lib "CWBNL" ( _
     ByVal sourceCodePage As Integer, _
     ByVal targetCodePage As Integer, _
     ByRef theConverter As Integer, _
     ByVal errorHandle As Integer, _
     ByVal shiftInShiftOutStatus As Integer, _
     ByVal padLength As Integer, _
     ByVal pad As Byte) As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_DeleteConverter()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Discards a converter.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_DeleteConverter Lib "CWBNL" ( _
     ByVal theConverter As Integer, _
     ByVal errorHandle As Integer) As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_GetCodePage()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Returns the code page associated with locale.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_GetCodePage Lib "CWBNL" ( _
     ByRef codepage As Integer, _
     ByVal errorHandle As Integer) As Integer

    '---------------------------------------------------------------------------
    '  cwbNL_GetANSICodePage()
    '---------------------------------------------------------------------------
    '
    '  Purpose: Returns the code page associated with locale.
    '
    '---------------------------------------------------------------------------
    Declare Function cwbNL_GetANSICodePage Lib "CWBNL" ( _
     ByRef codepage As Integer, _
     ByVal errorHandle As Integer) As Integer

    ''' <summary>
    ''' Unlike the other declarations, this one takes no error handle; the host system is named by a
    ''' string and the CCSID comes back by reference.
    ''' </summary>
    Declare Function cwbNL_GetHostCCSID Lib "CWBNL" ( _
     ByVal System_Renamed As String, _
     ByRef CCSID As Integer) As Integer
    ' Purpose - Converts ASCII to EBCDIC character encoding.
    '
    ' Parameters:
    '   sAsciiIn        (I) - ASCII string.
    '   abEbcdicOut     (O) - EBCDIC bytes.
    ' Return:
    '   rc  (see cwbrc.h)
    '
    Public Function NLAscii2Ebcdic(ByRef sAsciiIn As String, ByRef abEbcdicOut() As Byte) As Integer

        ' Converts sAsciiIn from the client ANSI code page into the caller's abEbcdicOut array and
        ' returns the conversion's rc, so 0 means success; abEbcdicOut is written in place and
        ' must already hold at least one element, because its first element is passed as the
        ' target buffer.
        Dim rc As Integer
        Dim svRc As Integer
        Dim lAsciiDataLen As Integer
        Dim lEbcdicBufLen As Integer
        Dim iErrorsCount As Integer
        Dim iFirstErrorPos As Integer
        Dim iRequiredLen As Integer
        Dim abAsciiBuf() As Byte
        Dim hErr As Integer
        Const ERROR_MSG_SIZE As Integer = 512

        ' The character count of sAsciiIn sizes the staging buffer and is also the source length;
        ' sAsciiIn must be non-empty, because an empty string gives an empty buffer and
        ' abAsciiBuf(0) below needs an element.
        lAsciiDataLen = Len(sAsciiIn)

        ReDim abAsciiBuf(0 To lAsciiDataLen - 1)
        rc = String2Byte(sAsciiIn, abAsciiBuf)

        ' Count returned bytes for Ebcdic.
        lEbcdicBufLen = Sizeof(abEbcdicOut)
        ' Create the NL API error handle
        rc = Services.cwbSV_CreateErrHandle(hErr)
        ' Convert a string from ASCII to EBCDIC using Converter
        rc = NationalLanguage.cwbNL_ConvertCodePages(CWBNL_CP_CLIENT_ANSI, _
                                     CWBNL_CP_AS400, _
                                     lAsciiDataLen, _
                                     lEbcdicBufLen, _
                                     abAsciiBuf(0), _
                                     abEbcdicOut(0), _
                                     iErrorsCount, _
                                     iFirstErrorPos, _
                                     iRequiredLen, _
                                     hErr)

        ' A nonzero rc only produces a message box; the function still returns that rc, leaving
        ' the caller to act on it.
        If rc <> 0 Then
            Dim errMsg As String
            Dim errData As String
            errMsg = "rc " & Str(rc) & " with Err text:"
            ' errData is pre-filled to ERROR_MSG_SIZE spaces because its length is what tells
            ' cwbSV_GetErrTextA how much text it may write.
            errData = Space(ERROR_MSG_SIZE)
            Dim numErrors As Integer
            svRc = cwbSV_GetErrCount(hErr, numErrors)
            ' With at least one message on the handle, the text of message 0 is appended after the
            ' rc; otherwise the report falls back to the error count and first error position that
            ' the conversion returned directly.
            If numErrors >= 1 Then
                svRc = cwbSV_GetErrTextA(hErr, errData, Len(errData), 0)
                errMsg = errMsg & errData
                safeMsgBox(errMsg, MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Else
                errData = "rc " & Str(rc) & _
                    vbCrLf & "Number of Errors in String: " & _
                    Str(iErrorsCount) & vbCrLf & _
                    "Position of First Error: " & _
                    Str(iFirstErrorPos) & vbCrLf

                safeMsgBox(errData, MsgBoxStyle.MsgBoxSetForeground, _
                                    Compatibility.VB6.Support.GetEXEName(), Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            End If
        End If

        Call cwbSV_DeleteErrHandle(hErr)
        NLAscii2Ebcdic = rc
    End Function

    ' Purpose - Converts EBCDIC to ASCII character encoding.
    '
    ' Parameters:
    '   abEbcdicIn      (I) - EBCDIC bytes.
    '   sAsciiOut       (O) - ASCII string.
    ' Return:
    '   rc  (see cwbrc.h)
    '
    Public Function NLEbcdic2Ascii(ByRef abEbcdicIn() As Byte, ByRef sAsciiOut As String, Optional ByRef lEbcdicDataLen As Integer = 0) As Integer
        ' Converts abEbcdicIn from the CWBNL_CP_AS400 code page into sAsciiOut and returns a
        ' status; sAsciiOut is replaced only when the conversion succeeds and is left untouched
        ' otherwise.
        Dim rc As Integer
        Dim svRc As Integer
        Dim iAsciiBufLen As Integer
        Dim iErrorCount As Integer
        Dim iFirstErrorPos As Integer
        Dim iRequiredLen As Integer
        Dim abAsciiBuf() As Byte
        Dim hErr As Integer

        ' Zero means convert the whole array; because lEbcdicDataLen is ByRef, a caller that
        ' passed a variable holding 0 gets the computed size written back into it.
        If lEbcdicDataLen = 0 Then
            lEbcdicDataLen = Sizeof(abEbcdicIn)
        End If

        ' The output capacity is the current length of sAsciiOut, so the caller must pre-fill it:
        ' for example, Space(10) gives iAsciiBufLen = 10 and abAsciiBuf(0 To 9), while an empty
        ' sAsciiOut leaves no element for abAsciiBuf(0) below.
        iAsciiBufLen = Len(sAsciiOut)
        ReDim abAsciiBuf(0 To iAsciiBufLen - 1)

        rc = Services.cwbSV_CreateErrHandle(hErr)

        ' The same call as in NLAscii2Ebcdic with the code pages swapped, using lEbcdicDataLen as
        ' the source length and iAsciiBufLen as the target length.
        rc = NationalLanguage.cwbNL_ConvertCodePages(CWBNL_CP_AS400, _
                                                         CWBNL_CP_CLIENT_ANSI, _
                                                         lEbcdicDataLen, _
                                                         iAsciiBufLen, _
                                                         abEbcdicIn(0), _
                                                         abAsciiBuf(0), _
                                                         iErrorCount, _
                                                         iFirstErrorPos, _
                                                         iRequiredLen, _
                                                         hErr)
        If rc <> 0 Then
            Dim errMsg As String
            Dim errData As String
            errMsg = "rc " & Str(rc) & " with Err text:"
            ' 512 matches ERROR_MSG_SIZE in NLAscii2Ebcdic; the buffer's length is the room
            ' cwbSV_GetErrTextA is given for the message text.
            errData = Space(512)

            Dim numErrors As Integer
            svRc = cwbSV_GetErrCount(hErr, numErrors)

            If numErrors >= 1 Then
                svRc = cwbSV_GetErrTextA(hErr, errData, Len(errData), 0)
                errMsg = errMsg & errData
                safeMsgBox(errMsg, MsgBoxStyle.MsgBoxSetForeground, "", Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            Else
                errData = "rc " & Str(rc) & _
                    vbCrLf & "Number of Errors in String: " & _
                    Str(iErrorCount) & vbCrLf & _
                    "Position of First Error: " & _
                    Str(iFirstErrorPos) & vbCrLf

                safeMsgBox(errData, MsgBoxStyle.MsgBoxSetForeground, _
                                    Compatibility.VB6.Support.GetEXEName(), Nothing, Nothing, modCommon.Enum_msgType.StatusMsg)
            End If
        Else
            ' Only on success is the converted buffer copied back into sAsciiOut; the value
            ' returned on this path is the result of deleting the error handle rather than the
            ' conversion's rc, which was 0 here.
            Byte2String(abAsciiBuf, sAsciiOut, False)
            rc = cwbSV_DeleteErrHandle(hErr)
            NLEbcdic2Ascii = rc
            Exit Function
        End If

        ' Reached only after a failed conversion: the handle is deleted and the nonzero conversion
        ' rc is returned, with sAsciiOut unchanged.
        Call cwbSV_DeleteErrHandle(hErr)
        NLEbcdic2Ascii = rc
    End Function
End Module
