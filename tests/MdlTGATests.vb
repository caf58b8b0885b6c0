Imports System.IO

Public Class MdlTGATests
    <Fact>
    Sub SaveTGAFileWritesHeaderAndPixelsTopRowFirst()
        ' Six colors with distinct alphas fill a 3x2 image, so the bytes show whether alpha is
        ' kept and which row comes first.
        Dim colors() As Color = {
            Color.FromArgb(255, 10, 20, 30), Color.FromArgb(128, 40, 50, 60), Color.FromArgb(0, 70, 80, 90),
            Color.FromArgb(64, 100, 110, 120), Color.FromArgb(255, 130, 140, 150), Color.FromArgb(200, 160, 170, 180)}
        Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + ".tga")
        Using frm = OpenForm(), bmp = Picture(3, colors)
            mdlTGA.SaveTGAFile(fileName, bmp, frm)
            ' The last row reports (1 + 1) * 100 \ 2 = 100 percent.
            Assert.Equal("TGA保存中 - 100%", frm.lblMsg.Text)
        End Using
        Dim data() As Byte = File.ReadAllBytes(fileName)
        File.Delete(fileName)

        ' An 18-byte header plus 4 bytes for each of the 6 pixels gives 42.
        Assert.Equal(18 + 3 * 2 * 4, data.Length)
        Assert.Equal(New Byte() {0, 0, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0}, data.Take(12).ToArray())
        ' BinaryWriter writes the width and height little-endian, which matches BitConverter on
        ' the usual hosts.
        Assert.Equal(3, BitConverter.ToUInt16(data, 12))
        Assert.Equal(2, BitConverter.ToUInt16(data, 14))
        Assert.Equal(32, data(16))
        ' 8 alpha bits, top-left origin.
        Assert.Equal(&H28, data(17))
        ' Pixel i starts at byte 18 + 4i, so this order matches the colors array only when the top
        ' row is written first.
        For i As Integer = 0 To colors.Length - 1
            Dim c As Color = colors(i)
            Assert.Equal(New Byte() {c.B, c.G, c.R, c.A}, data.Skip(18 + i * 4).Take(4).ToArray())
        Next
    End Sub
End Class
