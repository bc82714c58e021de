''' <summary>
''' Declares Win32 API entry points and constants for window rectangles, INI-file reads and writes,
''' Windows and system directory lookups, locale queries and list-box messages. The string APIs bind
''' to the ANSI exports, so strings are marshalled as ANSI. Each ByVal String output buffer must be
''' pre-filled to the size passed alongside it. GetSystemDirectory is the one wrapper with a body;
''' it sizes, calls and trims its own buffer.
''' </summary>
Friend Module CyvoTec

    ''' <summary>
    ''' Mirrors the Win32 RECT layout of four 32-bit edges in left, top, right, bottom order; the
    ''' order must not change, because GetWindowRect fills the fields by position.
    ''' </summary>
    Public Structure RECTx
        Dim Left_Renamed As Integer
        Dim Top As Integer
        Dim Right_Renamed As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' List-box message numbers for SendMessage: LB_FINDSTRING searches for an item beginning with
    ''' a given string, and LB_SETTABSTOPS sets tab stops in dialog units.
    ''' </summary>
    Public Const LB_FINDSTRING As Short = &H18F
    Public Const LB_SETTABSTOPS As Short = &H192
    ''' <summary>
    ''' Fills lpRect with the window's screen coordinates and returns nonzero on success.
    ''' </summary>
    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECTx) As Integer

    ''' <summary>
    ''' Copies the value into lpReturnedString, up to nSize characters, and returns the number
    ''' copied, excluding the terminator; lpDefault is returned when the key is absent.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetSystemDirectoryA Lib "kernel32" (ByVal lpBuffer As String, ByVal uSize As Integer) As Integer
    Public hinst As Integer  ' Instance handle for the application.

    Public Function GetSystemDirectory() As String
        Dim i As Integer
        Dim s As String

        ' 261 characters leaves room for a 260-character path plus its terminating null.
        s = New String(ControlChars.NullChar, 261)
        ' On success the return value is the path length without the terminator, so Left trims the
        ' null padding. On failure it is 0 and an empty string results. If the buffer is too
        ' small, the return is the size needed, and Left then hands back the whole untrimmed
        ' buffer.
        i = GetSystemDirectoryA(s, Len(s))
        s = Microsoft.VisualBasic.Left(s, i)
        GetSystemDirectory = s
    End Function

    ''' <summary>
    ''' LCTYPE codes passed as the LCType argument of GetLocaleInfo; they are declared Short and
    ''' widen to Integer at the call. Hex literals with an S suffix are Short constants.
    ''' </summary>
    Public Const LOCALE_SNATIVELANGNAME As Short = &H4S
    Public Const LOCALE_S2359 As Short = 41
    Public Const LOCALE_IMEASURE As Short = 13
    Public Const LOCALE_SDECIMAL As Short = 14
    Public Const LOCALE_SDAYNAME1 As Short = 42
    Public Const LOCALE_SLANGUAGE As Short = 2
    Public Const LOCALE_SLIST As Short = 12
    Public Const LOCALE_STHOUSAND As Short = 15
    Public Const LOCALE_SINTLSYMBOL As Short = 21
    Public Const LOCALE_ITLZERO As Short = 37
    Public Const LOCALE_ILZERO As Short = 18
    Public Const LOCALE_ICENTURY As Short = 36
    Public Const LOCALE_IDAYLZERO As Short = 38
    Public Const LOCALE_ITIME As Short = 35
    Public Const LOCALE_SPOSITIVESIGN As Short = 80
    Public Const LOCALE_SNEGATIVESIGN As Short = 81
    Public Const LOCALE_IPOSSIGNPOSN As Short = 82
    Public Const LOCALE_INEGSIGNPOSN As Short = 83
    Public Const LOCALE_IPOSSYMPRECEDES As Short = 84
    Public Const LOCALE_INEGSYMPRECEDES As Short = 86
    Public Const LOCALE_SSHORTDATE As Short = 31
    Public Const LOCALE_SLONGDATE As Short = 32
    Public Const LOCALE_SDATE As Short = 29
    Public Const LOCALE_STIMEFORMAT As Short = &H1003S
    Public Const LOCALE_SABBREVCTRYNAME As Short = 7
    Public Const LOCALE_ILDATE As Short = 34
    Public Const LOCALE_ICOUNTRY As Short = 5
    Public Const LOCALE_ICURRENCY As Short = 27
    Public Const LOCALE_INEGCURR As Short = 28
    ''' <summary>
    ''' Declared Integer because its top bit does not fit a Short; ORing it into an LCType reads the
    ''' locale's default value instead of the user's override.
    ''' </summary>
    Public Const LOCALE_NOUSEROVERRIDE As Integer = &H80000000
    Public Const LOCALE_SABBREVLANGNAME As Short = &H3S
    Public Const LOCALE_ICURRDIGITS As Short = 25
    Public Const LOCALE_IINTLCURRDIGITS As Short = 26
    Public Const LOCALE_SCURRENCY As Short = 20
    Public Const LOCALE_S1159 As Short = 40
    Public Const LOCALE_SENGLANGUAGE As Short = &H1001S
    Public Const LOCALE_SENGCOUNTRY As Short = &H1002S
    Public Const LOCALE_SGROUPING As Short = 16
    Public Const LOCALE_SNATIVECTRYNAME As Short = 8
    Public Const LOCALE_SNATIVEDIGITS As Short = 19
    Public Const LOCALE_SMONGROUPING As Short = 24
    Public Const LOCALE_SCOUNTRY As Short = 6
    Public Const LOCALE_STIME As Short = 30
    Public Const LOCALE_ILANGUAGE As Short = 1
    Public Const LOCALE_SMONDECIMALSEP As Short = 22
    Public Const LOCALE_SMONTHOUSANDSEP As Short = 23
    Public Const LOCALE_SABBREVDAYNAME1 As Short = 49
    Public Const LOCALE_SDAYNAME2 As Short = 43
    Public Const LOCALE_SDAYNAME3 As Short = 44
    Public Const LOCALE_SDAYNAME4 As Short = 45
    Public Const LOCALE_SDAYNAME5 As Short = 46
    Public Const LOCALE_SDAYNAME6 As Short = 47
    Public Const LOCALE_SDAYNAME7 As Short = 48
    Public Const LOCALE_SABBREVDAYNAME2 As Short = 50
    Public Const LOCALE_SABBREVDAYNAME3 As Short = 51
    Public Const LOCALE_SABBREVDAYNAME4 As Short = 52
    Public Const LOCALE_SABBREVDAYNAME5 As Short = 53
    Public Const LOCALE_SABBREVDAYNAME6 As Short = 54
    Public Const LOCALE_SABBREVDAYNAME7 As Short = 55
    Public Const LOCALE_SMONTHNAME1 As Short = 56
    Public Const LOCALE_SMONTHNAME2 As Short = 57
    Public Const LOCALE_SMONTHNAME3 As Short = 58
    Public Const LOCALE_SMONTHNAME4 As Short = 59
    Public Const LOCALE_SMONTHNAME5 As Short = 60
    Public Const LOCALE_SMONTHNAME6 As Short = 61
    Public Const LOCALE_SMONTHNAME7 As Short = 62
    Public Const LOCALE_SMONTHNAME8 As Short = 63
    Public Const LOCALE_SMONTHNAME9 As Short = 64
    Public Const LOCALE_SMONTHNAME10 As Short = 65
    Public Const LOCALE_SMONTHNAME11 As Short = 66
    Public Const LOCALE_SMONTHNAME12 As Short = 67
    Public Const LOCALE_SABBREVMONTHNAME1 As Short = 68
    Public Const LOCALE_IMONLZERO As Short = 39
    Public Const LOCALE_IDEFAULTCODEPAGE As Short = &HBS
    Public Const LOCALE_IDEFAULTCOUNTRY As Short = &HAS
    Public Const LOCALE_INEGSEPBYSPACE As Short = 87
    Public Const LOCALE_IPOSSEPBYSPACE As Short = 85
    Public Const LOCALE_IDIGITS As Short = 17
    Public Const LOCALE_IDATE As Short = 33
    Public Const LOCALE_IDEFAULTLANGUAGE As Short = &H9S
    ''' <summary>
    ''' Writes the requested locale item into lpLCData and returns the number of characters written,
    ''' including the terminator; a cchData of 0 returns the size needed instead.
    ''' </summary>
    Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Public Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    Public Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    ''' <summary>
    ''' This declaration and the next both bind to SendMessageA; this one passes lParam as a pointer
    ''' to an Integer.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    ''' <summary>
    ''' This declaration passes lParam as an ANSI string, the form LB_FINDSTRING expects for its
    ''' search text.
    ''' </summary>
    Public Declare Function SendMessageByString Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
    ''' <summary>
    ''' Writes or replaces the key in the named INI section, creating the file if needed, and
    ''' returns nonzero on success.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
End Module
