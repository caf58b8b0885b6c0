Imports System.IO

Module mdlTGA
    ''' <summary>
    ''' Writes the bitmap as an uncompressed 32bpp true-color TGA (image type 2), keeping its alpha.
    ''' Rows are written top to bottom, so the image descriptor sets the top-left origin bit.
    ''' Errors are left to the caller, which reports the failed save.
    ''' </summary>
    Public Sub SaveTGAFile(ByVal fileName As String, ByVal bmp As Bitmap, ByVal frm As frmMaskAlpha)
        Using bw As New BinaryWriter(New FileStream(fileName, FileMode.Create))
            'ヘッダ
            bw.Write(CByte(0))          ' no image ID
            bw.Write(CByte(0))          ' no color map
            bw.Write(CByte(2))          ' uncompressed true color
            bw.Write(New Byte(4) {})    ' color map specification
            bw.Write(CUShort(0))        ' X origin
            bw.Write(CUShort(0))        ' Y origin
            bw.Write(CUShort(bmp.Width))
            bw.Write(CUShort(bmp.Height))
            bw.Write(CByte(32))
            ' 8 alpha bits, and bit 5 set for the top-left origin.
            bw.Write(CByte(&H28))

            '画素 (B, G, R, A)
            Dim c As Color
            Dim mx As Integer = bmp.Width - 1
            Dim my As Integer = bmp.Height - 1
            For y As Integer = 0 To my
                For x As Integer = 0 To mx
                    c = bmp.GetPixel(x, y)
                    bw.Write(New Byte() {c.B, c.G, c.R, c.A})
                Next
                frm.ShowMsgLabel("TGA保存中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%")
            Next
        End Using
    End Sub
End Module
