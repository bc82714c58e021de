Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
''' <summary>
''' Entry points in CWBDT. These Declares name no character set, so String arguments marshal as
''' ANSI, and each call returns a Short status. The widths in the names fit the widest value: 11
''' characters for a 4-byte integer such as -2147483648, and 6 for a 2-byte integer such as -32768.
''' </summary>
Module DataTranslation

    ' Converting from ascii with length of 11
    Public Declare Function cwbDT_ASCII11ToBin4 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short
    ''' <summary>
    ''' Same entry point with the target taken as a Byte reference. Pass the first element of a byte
    ''' array so the binary result lands in raw bytes rather than a String.
    ''' </summary>
    Public Declare Function cwbDT_ASCII11ToBin4B Lib "CWBDT" Alias "cwbDT_ASCII11ToBin4" (ByRef target As Byte, ByVal source As String) As Short


    ' Converting from ascii with length of 6
    Public Declare Function cwbDT_ASCII6ToBin2 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short

    ' Convert ascii in packed format to packed 
    Public Declare Function cwbDT_ASCIIPackedToPacked Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert Ascii to Hex
    Public Declare Function cwbDT_ASCIIToHex Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert Ascii to Packed
    Public Declare Function cwbDT_ASCIIToPacked Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer, ByVal decimalPosition As Integer) As Short

    ' Convert Ascii to Zoned
    Public Declare Function cwbDT_ASCIIToZoned Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer, ByVal decimalPosition As Integer) As Short

    ' Convert ascii in zoned format to zoned 
    Public Declare Function cwbDT_ASCIIZonedToZoned Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Converting to ascii with length of 6
    Public Declare Function cwbDT_Bin2ToASCII6 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short
    ''' <summary>
    ''' Alias of cwbDT_Bin2ToASCII6 that reads the 2-byte binary source from a byte array instead of
    ''' a String.
    ''' </summary>
    Public Declare Function cwbDT_Bin2BToASCII6 Lib "CWBDT" Alias "cwbDT_Bin2ToASCII6" (ByVal target As String, ByRef sourcebuffer As Byte) As Short

    ' Converting binary 2 to binary 2
    Public Declare Function cwbDT_Bin2ToBin2 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short

    ' Converting to ascii with length of 11
    Public Declare Function cwbDT_Bin4ToASCII11 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short
    ''' <summary>
    ''' Alias of cwbDT_Bin4ToASCII11 that reads the 4-byte binary source from a byte array instead
    ''' of a String.
    ''' </summary>
    Public Declare Function cwbDT_Bin4BToASCII11 Lib "CWBDT" Alias "cwbDT_Bin4ToASCII11" (ByVal target As String, ByRef source As Byte) As Short

    ' Converting binary 4 to binary 4
    Public Declare Function cwbDT_Bin4ToBin4 Lib "CWBDT" (ByVal target As String, ByVal source As String) As Short

    ' Convert EBCDIC to EBCDIC
    Public Declare Function cwbDT_EBCDICToEBCDIC Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Converts Hex to Ascii - Ascii in Hex to Ascii.
    ' ASCII in Hex to ASCII is valid only with the desktop.
    Public Declare Function cwbDT_HexToASCII Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert packed to ascii  
    Public Declare Function cwbDT_PackedToASCII Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer, ByVal decimalPosition As Integer) As Short

    ' Convert packed to ascii in packed format 
    Public Declare Function cwbDT_PackedToASCIIPacked Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert packed to packed  
    Public Declare Function cwbDT_PackedToPacked Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert zoned to ascii
    Public Declare Function cwbDT_ZonedToASCII Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer, ByVal decimalPosition As Integer) As Short

    ' Convert zoned to zoned
    Public Declare Function cwbDT_ZonedToZoned Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

    ' Convert zoned to ascii in zoned format 
    Public Declare Function cwbDT_ZonedToASCIIZoned Lib "CWBDT" (ByVal target As String, ByVal source As String, ByVal Length As Integer) As Short

End Module
