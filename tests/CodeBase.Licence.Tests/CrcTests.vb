Imports CodeBase

Public Class CrcTests
    ' The key-memory checksum is CRC-32 (reflected polynomial EDB88320), kept as VB6 kept it: a
    ' signed 32-bit value in a Long. For "123456789" the CRC-32 check value is CBF43926.
    <Fact>
    Public Sub Crc32OfTheCheckStringIsTheStandardValue()
        Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes("123456789")
        Dim Crc As New clsCrc
        Assert.Equal(CLng(&HCBF43926), Crc.CRC32(Bytes, Bytes.Length - 1, 0))
    End Sub
End Class
