Module ByteHelperFunctions

    ''' <summary>
    ''' Joins the hex code of each character and converts "&amp;H..." to Integer. For example, "AB"
    ''' gives &amp;H4142 = 16706. Codes below 16 add one digit, so characters 1 and 2 give &amp;H12.
    ''' </summary>
    Public Function BinaryToLong(ByVal binary_value As String) As Integer
        ' Check each character in the hex string.
        Dim tmpHex_value As String
        Dim x As Int16
        For x = 1 To Len(binary_value)
            ' A character whose conversion fails is skipped.
            On Error GoTo skipit
            tmpHex_value = tmpHex_value & Hex(Asc(Microsoft.VisualBasic.Mid(binary_value, x, 1)))
skipit:
        Next x

        ' Form the return value.
        BinaryToLong = "&H" & tmpHex_value
    End Function

    ''' <summary>
    ''' Unless ResizeString is set, OutString must be at least as long as the byte count, or False
    ''' is returned. Bytes decode as UTF-16LE, two per character, so 6 bytes give 3 characters. Any
    ''' error also returns False.
    ''' </summary>
    Public Function Byte2String(ByRef InByte() As Byte, ByRef OutString As String, Optional ByRef ResizeString As Boolean = False) As Boolean
        'Convert a Byte array to a string
        On Error GoTo Failed_convert
        If ResizeString = False Then
            If Len(OutString) < Sizeof(InByte) Then
                Return False 'Target String is too small
            End If
        End If
        OutString = StrConv(System.Text.Encoding.Unicode.GetString(InByte), vbWide)
        Return True
Failed_convert:
        Return False
    End Function
    ''' <summary>
    ''' The count is a Short, so arrays over 32767 elements overflow.
    ''' </summary>
    Public Function Sizeof(ByRef abData() As Byte) As Short
        Sizeof = UBound(abData) - LBound(abData) + 1
    End Function
    Public Function String2Byte(ByRef INSTRING As String, ByRef OutByte() As Byte) As Boolean

        Dim i As Short
        Dim j As Short
        Dim BytLen As Short
        Dim StrLen As Short
        BytLen = UBound(OutByte) - LBound(OutByte) + 1
        StrLen = Len(INSTRING)
        ' An empty string or a too-short array returns False with OutByte untouched. Otherwise one
        ' byte is written per character and the rest are zeroed: "AB" into 4 bytes leaves 2 zeros.
        If StrLen = 0 Or BytLen < StrLen Then Return (False)
        For i = 0 To (Len(INSTRING) - 1)
            OutByte(i) = AscB(Mid(INSTRING, i + 1, 1))
        Next i
        'Set empty positions to 0
        If BytLen > StrLen Then
            For j = StrLen To UBound(OutByte)
                OutByte(j) = 0
            Next j
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Replaces OutByte with a new array of UTF-16LE bytes: "AB" gives 4 bytes, or 5 with AddNull.
    ''' </summary>
    Public Function String2Byte2(ByRef INSTRING As String, ByRef OutByte() As Byte, Optional ByRef AddNull As Boolean = False) As Boolean
        'Convert a string to a byte array
        'Need to convert to Unicode for .Net series
        OutByte = System.Text.Encoding.Unicode.GetBytes(StrConv(INSTRING, vbWide))
        If AddNull = True Then
            ' The upper bound becomes the old length, which adds exactly one element.
            ReDim Preserve OutByte(Sizeof(OutByte))
            OutByte(UBound(OutByte)) = 0
        End If
        Return True
    End Function
    Public Function String2Byte2D(ByRef INSTRING As String, ByRef OutByte(,) As Byte, ByRef RowIdx As Integer) As Boolean

        Dim i As Short
        Dim j As Short
        Dim StrLen As Short
        Dim BytLen As Short
        StrLen = Len(INSTRING)
        ' Only the first dimension, the character position, is counted; RowIdx selects the second.
        ' No length check is made, so a string longer than the first dimension raises an error.
        BytLen = UBound(OutByte) - LBound(OutByte) + 1
        For i = 0 To (Len(INSTRING) - 1)

            OutByte(i, RowIdx) = AscB(Mid(INSTRING, i + 1, 1))
        Next i
        'Set empty positions to 0
        If BytLen > StrLen Then
            For j = StrLen To BytLen - 1
                OutByte(j, RowIdx) = 0
            Next j
        End If
        Return (True)
    End Function

    Public Function String2Byte3(ByRef INSTRING As String, ByRef OutByte() As Byte, Optional ByRef PadWithNulls As Boolean = False) As Boolean

        '' Simular to String2Byte but fill any positions not occupied by
        '' Instring with nulls.  Thsi function EXPECTs that the outbyte() will
        '' have a greater dimension than INSTRING.

        Dim i As Short
        Dim BytLen As Short
        Dim StrLen As Short
        BytLen = UBound(OutByte) - LBound(OutByte) + 1

        StrLen = Len(INSTRING)

        If StrLen = 0 Or BytLen < StrLen Then Return (False)
        For i = 0 To (StrLen - 1)
            OutByte(i) = AscB(Mid(INSTRING, i + 1, 1))
        Next i

        ' Without PadWithNulls, bytes past the string keep their previous values.
        If PadWithNulls = True And BytLen > StrLen Then

            For i = StrLen To UBound(OutByte)
                OutByte(i) = 0

            Next i
        End If
        Return (True)
    End Function
    ''' <summary>
    ''' Convert 2 D byte array to a string - Blanks or any character after
    ''' the first nul or 0x000 byte will be truncated.
    ''' </summary>
    ''' <param name="InByte">Byte array</param>
    ''' <param name="OutString">String</param>
    ''' <returns> Return TRUE/FALSE and the string</returns>
    Public Function szByte2StringB(ByRef InByte(,) As Byte, ByRef OutString As String) As Boolean
        Dim i As Short
        Dim j As Short
        Dim k As Byte
        On Error GoTo FAILED_CONVERT
        ' i is never assigned, so only row 0 is read along the second dimension. Reading stops at
        ' the first zero byte.
        For j = LBound(InByte, 2) To UBound(InByte, 2)
            If (InByte(i, j) = 0) Then
                Exit For
            End If
            k = InByte(i, j)
            ' Mid assignment never lengthens OutString, so it must be preallocated. A position
            ' past its end returns False and keeps the characters already written.
            Mid(OutString, j + 1, 1) = Chr(k)
        Next
        Return (True)
FAILED_CONVERT:
        Return (False)
    End Function
    '*---------------------------------------------------------------------*
    '----- convert string to hex (for displaying data) -------------------*
    '*---------------------------------------------------------------------*
    Public Function tohex(ByRef sSource As String) As String
        '--- CODE ----------------------------------------------------------
        Dim i As Short
        Dim charCode As Short
        Dim tmpHex_value As String
        ' Each code is followed by a space: "AB" gives "41 42 ". An empty source returns Nothing.
        For i = 1 To Len(sSource)
            charCode = Asc(Mid(sSource, i, 1))
            tmpHex_value = tmpHex_value & Hex(charCode) & " "
        Next i
        tohex = tmpHex_value
        '--- END -----------------------------------------------------------
    End Function

End Module
