Imports SEQUEL.Data
Imports Xunit

' The byte copies that place fields into host records and blank their binary fields.
Public Class HostRecordTests

    <Fact>
    Public Sub CopyMemory_PlacesFieldAtItsOffsetAndLeavesTheRest()
        ' The field bytes run from 1 to 50, so none of them is zero and a copy in the wrong place
        ' would show.
        Dim record(270) As Byte
        Dim field(49) As Byte
        For i As Integer = 0 To 49
            field(i) = CByte(i + 1)
        Next
        ' Fifty bytes land at indexes 68 through 117, and the neighbouring indexes 67 and 118 must
        ' stay zero.
        VPConnector.CopyMemory(record(68), field(0), 50)
        Assert.Equal(0, record(67))
        Assert.Equal(field, record.Skip(68).Take(50).ToArray())
        Assert.Equal(0, record(118))
    End Sub

    <Fact>
    Public Sub CopyMemoryString_BlanksBinaryFieldWithEbcdicSpaces()
        Dim record() As Byte = Enumerable.Repeat(CByte(&HFF), 150).ToArray()
        ' Offset 138 is taken zero-based. Indexes 138 to 141 become 0x40, the EBCDIC space, while
        ' 137 and 142 keep 0xFF.
        VPConnector.CopyMemoryString(record, 138, "@@@@", 4)
        Assert.Equal(New Byte() {&HFF, &H40, &H40, &H40, &H40, &HFF}, record.Skip(137).Take(6).ToArray())
    End Sub

End Class
