Imports SEQUEL.Common.Utilities
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Converts between Integers and binary bytes through Client Access data-type calls, using
''' fixed-length text buffers sized to the widest decimal form; every call stores its status in the
''' shared rc.
''' </summary>
Module General

    Public Sub toBin4(ByRef aByteResult As Byte, ByRef iSourceVal As Integer)
        Dim rcStr As String
        ' Eleven characters hold any Integer; the longest text is -2147483648.
        Dim sBuff As New Compatibility.VB6.FixedLengthString(11)

        ' The fixed-length buffer pads shorter text, so 42 is passed as "42" plus nine spaces.
        sBuff.Value = CStr(iSourceVal)
        rc = cwbDT_ASCII11ToBin4B(aByteResult, sBuff.Value)
        If rc <> 0 Then
            rcStr = "Client access API cwbDT_ASCII11ToBin4 failed."
        End If

    End Sub

    Public Function toASCII6(ByRef aBINARY As Byte)
        Dim sBuff As New Compatibility.VB6.FixedLengthString(6)

        ' Six characters fit any two-byte value, the longest being -32768.
        rc = cwbDT_Bin2BToASCII6(sBuff.Value, aBINARY)
        If rc = 0 Then
            ' Set only on success. Otherwise the untyped function returns Nothing.
            toASCII6 = sBuff.Value
        End If

    End Function

    Public Function toASCII11(ByRef aBINARY As Byte)
        Dim sBuff As New Compatibility.VB6.FixedLengthString(11)

        rc = cwbDT_Bin4BToASCII11(sBuff.Value, aBINARY)
        If rc = 0 Then
            toASCII11 = sBuff.Value
        End If

    End Function
End Module
