' Converts a transparent image into a pair of opaque images, and back: a base color image plus a
' grayscale mask whose brightness gives each pixel's opacity. Three bitmap fields hold the state.
' Loading, pasting or running a conversion replaces one or more of them, disposing the old ones
' first, and ShowImages then pushes all three into their picture boxes. The alpha-to-mask step
' splits the transparent image with color matrices. The mask-to-alpha step rebuilds it pixel by
' pixel, and generates a mask from the base image's background color first when there is none. The
' expand, cut and anti-alias filters each read the current mask and swap in a new one, while the
' save, copy and paste handlers move bitmaps between disk, clipboard and fields.
Option Strict On
Imports System.Drawing.Imaging
Imports System.IO

Public Class frmMaskAlpha
    ''' <summary>
    ''' Base image. It is opaque after a load or paste because it passes through RemoveAlpha. The
    ''' form owns it and disposes it whenever it is replaced.
    ''' </summary>
    Private m_SrcBitmap As Bitmap = Nothing
    ''' <summary>
    ''' Mask image. Only its red channel is read as opacity, where 0 means fully transparent and 255
    ''' fully opaque.
    ''' </summary>
    Private m_MaskBitmap As Bitmap = Nothing
    ''' <summary>
    ''' Transparent result image. The preview never shows it directly; it is always composited over
    ''' the backdrop chosen by m_BackImage.
    ''' </summary>
    Private m_DistBitmap As Bitmap = Nothing
    ''' <summary>
    ''' Background color for base-to-mask separation. Pixels close to it become black, meaning
    ''' transparent, in the generated mask.
    ''' </summary>
    Private m_S2MBackColor As Color = Color.Black
    ''' <summary>
    ''' Color written into the base image wherever the transparent image is fully transparent, when
    ''' the matching checkbox is on.
    ''' </summary>
    Private m_A2MBackColor As Color = Color.Black
    ''' <summary>
    ''' Color substituted for the RGB of semi-transparent pixels when the matching checkbox is on.
    ''' The pixel's alpha is kept.
    ''' </summary>
    Private m_A2MLineColor As Color = Color.Black
    ''' <summary>
    ''' Backdrop selector that cycles 0 to 4. Values 0 to 3 pick a pattern, and 4 leaves the preview
    ''' background plain white.
    ''' </summary>
    Private m_BackImage As Integer = 0
    ''' <summary>
    ''' Last seen window state and width, compared in the resize handlers so the layout is redone
    ''' only when one of them actually changed.
    ''' </summary>
    Private prevWindowState As Integer
    Private prevWindowWidth As Integer

    ''' <summary>
    ''' The status bar is repainted at once so messages appear during long pixel loops that do not
    ''' return to the message loop.
    ''' </summary>
    Public Sub ShowMsgLabel(ByVal msg As String)
        lblMsg.Text = msg
        statusbar.Refresh()
    End Sub

    Private Sub ShowColorOption()
        lblS2MBackColor.BackColor = m_S2MBackColor
        lblA2MBackColor.BackColor = m_A2MBackColor
        lblA2MLineColor.BackColor = m_A2MLineColor
    End Sub

    ''' <summary>
    ''' Returns Nothing when the dialog is cancelled or the file cannot be read, so every caller
    ''' must check the result before using it.
    ''' </summary>
    Private Function LoadImage() As Bitmap

        With OpenFileDialog1
            .Title = "ファイルを選択"
            .Filter = "画像ファイル(*.bmp;*.png;*.gif;*.jpg)|*.bmp;*.png;*.gif;*.jpg"
        End With

        If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
            Try
                Dim retBmp As Bitmap = New Bitmap(OpenFileDialog1.FileName)
                ShowMsgLabel("ロード完了:" + retBmp.Width.ToString + "x" + retBmp.Height.ToString + "　(" + retBmp.PixelFormat.ToString + ")")

                ' The first image opened seeds the save dialog, so a later save suggests the same
                ' base name.
                If SaveFileDialog1.FileName = "" Then
                    SaveFileDialog1.FileName = OpenFileDialog1.FileName
                End If
                Return retBmp

            Catch ex As Exception
                MsgBox("ロードに失敗しました" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
                ShowMsgLabel("ロードに失敗しました")
                Return Nothing

            End Try
        Else
            Return Nothing

        End If

    End Function


    ''' <summary>
    ''' Returns a new Bitmap built from the clipboard image, or Nothing when there is no bitmap or
    ''' the clipboard cannot be read.
    ''' </summary>
    Private Function PasteImage() As Bitmap
        Try
            Dim data As IDataObject = Clipboard.GetDataObject
            Dim Img As Image = CType(data.GetData(DataFormats.Bitmap), Image)
            If (Img IsNot Nothing) Then
                Dim retBmp As New Bitmap(Img)
                ShowMsgLabel("ペースト完了:" + retBmp.Width.ToString + "x" + retBmp.Height.ToString + "　(" + retBmp.PixelFormat.ToString + ")")
                Return retBmp
            Else
                ' The DIB stream is only probed so the user is told the clipboard held image data
                ' that could not be read. Nothing is decoded from it.
                Dim st As MemoryStream = CType(data.GetData(DataFormats.Dib), MemoryStream)
                If st IsNot Nothing Then
                    ShowMsgLabel("読み込めない画像データです")
                End If
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("クリップボードからデータを取り出せません" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            ShowMsgLabel("クリップボードからデータを取り出せません")
        End Try
        ' Reached only after an exception has been reported.
        Return Nothing
    End Function


    ''' <summary>
    ''' isType chooses which formats are offered: 0 gives bmp or png for the base image, 1 adds .pna
    ''' for the mask, and any other value gives png or tga for the transparent image.
    ''' </summary>
    Private Function SaveImage(ByVal bmp As Bitmap, ByVal isType As Integer) As Boolean

        With SaveFileDialog1
            Dim fn As String = .FileName
            If fn.Length > 0 Then
                ' Strips the current extension, for example "pic.png" becomes "pic", so the dialog
                ' appends the one matching the chosen filter.
                fn = fn.Substring(0, fn.Length - Path.GetExtension(fn).Length)
                .FileName = fn
            End If
            .Title = "ファイルを保存"
            If (isType = 0) Then
                .Filter = "bmpファイル(*.bmp)|*.bmp|pngファイル(*.png)|*.png"
            ElseIf (isType = 1) Then
                .Filter = "bmpファイル(*.bmp)|*.bmp|pngファイル(*.png)|*.png|伺か半透明画像(*.pna)|*.pna"
            Else
                .Filter = "pngファイル(*.png)|*.png|tgaファイル(*.tga)|*.tga"
            End If
        End With

        If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
            Dim ext As String = Path.GetExtension(SaveFileDialog1.FileName).ToLower()
            ' A .pna file is written as ordinary PNG data; only the extension differs.
            If (ext = ".png" OrElse ext = ".pna") Then
                'PNG
                Try
                    bmp.Save(SaveFileDialog1.FileName, ImageFormat.Png)
                    ShowMsgLabel("保存完了:" + SaveFileDialog1.FileName)
                    Return True
                Catch ex As Exception
                    MsgBox("保存に失敗しました" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
                    ShowMsgLabel("保存に失敗しました")
                    Return False
                End Try

            ElseIf (ext = ".bmp") Then
                'bmp
                Try
                    bmp.Save(SaveFileDialog1.FileName, ImageFormat.Bmp)
                    ShowMsgLabel("保存完了:" + SaveFileDialog1.FileName)
                    Return True
                Catch ex As Exception
                    MsgBox("保存に失敗しました" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
                    ShowMsgLabel("保存に失敗しました")
                    Return False
                End Try

            ElseIf (ext = ".tga") Then
                'TGA
                Try
                    ' TGA output is delegated to mdlTGA.SaveTGAFile, which also receives this
                    ' form.
                    mdlTGA.SaveTGAFile(SaveFileDialog1.FileName, bmp, Me)
                    ShowMsgLabel("保存完了:" + SaveFileDialog1.FileName)
                    Return True
                Catch ex As Exception
                    MsgBox("保存に失敗しました" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
                    ShowMsgLabel("保存に失敗しました")
                    Return False
                End Try

            Else
                ' An unrecognised extension falls through to the final Return False.
                MsgBox("保存フォーマットが不明です。", MsgBoxStyle.Critical)
                ShowMsgLabel("保存フォーマットが不明です")

            End If

        End If

        Return False
    End Function
    Private Function CopyImage(ByVal bmp As Bitmap) As Boolean
        Try
            ' The True argument asks the clipboard to keep the data after the application exits.
            Clipboard.SetDataObject(bmp, True)
            lblMsg.Text = "コピー完了"
            Return True
        Catch ex As Exception
            MsgBox("クリップボードにデータを書き込めません" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            ShowMsgLabel("クリップボードにデータを書き込めません")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Flattens the image onto white before copying, because the clipboard copy made here is a
    ''' plain opaque bitmap.
    ''' </summary>
    Private Function CopyImageOnWhite(ByVal bmp As Bitmap) As Boolean

        Try
            Dim WhiteImage As New Bitmap(bmp.Width, bmp.Height)
            Dim mx As Integer = bmp.Width - 1
            Dim my As Integer = bmp.Height - 1
            For y As Integer = 0 To my
                For x As Integer = 0 To mx
                    Dim c As Color = bmp.GetPixel(x, y)
                    ' A fully transparent pixel becomes transparent white, so it blends to exactly
                    ' white when drawn onto the white canvas below.
                    If c.A = 0 Then
                        c = Color.FromArgb(0, 255, 255, 255)
                    ElseIf c.R = 255 AndAlso c.G = 255 AndAlso c.B = 255 Then
                        c = Color.FromArgb(c.A, 254, 254, 254)
                    End If
                    WhiteImage.SetPixel(x, y, c)
                Next
                ' Progress is per row. For example, with 200 rows, row 0 shows 1*100\200 = 0% and
                ' the last row shows 100%.
                ShowMsgLabel("透過色変換中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%")
            Next

            ' Drawing onto a canvas cleared to white blends any partial alpha against white and
            ' yields an opaque result.
            Dim un_alpha As New Bitmap(bmp.Width, bmp.Height)
            Using g As Graphics = Graphics.FromImage(un_alpha)
                g.Clear(Color.White)
                g.DrawImage(WhiteImage, 0, 0, bmp.Width, bmp.Height)
            End Using

            Clipboard.SetDataObject(un_alpha, True)
            ShowMsgLabel("コピー完了")

            un_alpha.Dispose()
            WhiteImage.Dispose()
            Return True

        Catch ex As Exception
            MsgBox("クリップボードにデータを書き込めません" + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            ShowMsgLabel("クリップボードにデータを書き込めません")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Disposes the bitmap and sets the field to Nothing, because every other method uses the
    ''' Nothing check to tell whether an image is present.
    ''' </summary>
    Private Sub ClearSrcImage()
        If Not m_SrcBitmap Is Nothing Then
            m_SrcBitmap.Dispose()
            m_SrcBitmap = Nothing
        End If
    End Sub
    Private Sub ClearMaskImage()
        If Not m_MaskBitmap Is Nothing Then
            m_MaskBitmap.Dispose()
            m_MaskBitmap = Nothing
        End If
    End Sub
    Private Sub ClearDistImage()
        If Not m_DistBitmap Is Nothing Then
            m_DistBitmap.Dispose()
            m_DistBitmap = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Images larger than their box are zoomed to fit, and smaller ones are shown at actual size.
    ''' </summary>
    Private Sub ShowImages()

        If Not m_SrcBitmap Is Nothing Then
            picSrc.Image = m_SrcBitmap
            If m_SrcBitmap.Width > picSrc.Width OrElse m_SrcBitmap.Height > picSrc.Height Then
                picSrc.SizeMode = PictureBoxSizeMode.Zoom
            Else
                picSrc.SizeMode = PictureBoxSizeMode.Normal
            End If
        Else
            picSrc.Image = Nothing
        End If

        If Not m_MaskBitmap Is Nothing Then
            picMask.Image = m_MaskBitmap
            If m_MaskBitmap.Width > picMask.Width OrElse m_MaskBitmap.Height > picMask.Height Then
                picMask.SizeMode = PictureBoxSizeMode.Zoom
            Else
                picMask.SizeMode = PictureBoxSizeMode.Normal
            End If
        Else
            picMask.Image = Nothing
        End If

        ' The preview below is this form's own bitmap, so the one it replaces is released after.
        Dim oldPreview As Image = picDist.Image
        If Not m_DistBitmap Is Nothing Then
            ' A fresh composite is built on each call, so the result preview always reflects the
            ' current backdrop setting.
            picDist.Image = GetDistImageWithBackimage()
            If m_DistBitmap.Width > picDist.Width OrElse m_DistBitmap.Height > picDist.Height Then
                picDist.SizeMode = PictureBoxSizeMode.Zoom
            Else
                picDist.SizeMode = PictureBoxSizeMode.Normal
            End If
        Else
            ' With no result image, the backdrop alone is shown, sized to the picture box.
            picDist.Image = GetDistImageWithBackimage()
        End If
        If Not oldPreview Is Nothing Then oldPreview.Dispose()

        picSrc.Refresh()
        picMask.Refresh()
        picDist.Refresh()
        statusbar.Refresh()

    End Sub


    ''' <summary>
    ''' Splits m_DistBitmap into an opaque base image and a mask taken from its alpha, replacing
    ''' both m_SrcBitmap and m_MaskBitmap. The base can optionally be recolored first.
    ''' </summary>
    Private Sub TransAlpha2Mask()

        If m_DistBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        Dim newMask As Bitmap
        Dim newSrc As Bitmap

        'ベース画像
        If chkA2MBackColor.Checked OrElse chkA2MLineColor.Checked Then
            newSrc = New Bitmap(m_DistBitmap.Width, m_DistBitmap.Height)
            Dim srcColor As Color
            Dim mx As Integer = m_DistBitmap.Width - 1
            Dim my As Integer = m_DistBitmap.Height - 1
            Dim prevR, prevG, prevB As Integer
            prevR = 1 : prevG = 1 : prevB = 1
            ' The fallback color is one step darker per channel than the background color, and 1
            ' wherever that channel is 0. For example, a background of (128,64,0) gives
            ' (127,63,1), and black gives (1,1,1).
            If m_A2MBackColor.R > 0 Then prevR = m_A2MBackColor.R - 1
            If m_A2MBackColor.G > 0 Then prevG = m_A2MBackColor.G - 1
            If m_A2MBackColor.B > 0 Then prevB = m_A2MBackColor.B - 1

            For y As Integer = 0 To my
                For x As Integer = 0 To mx
                    srcColor = m_DistBitmap.GetPixel(x, y)
                    If chkA2MBackColor.Checked Then
                        ' Fully transparent pixels take the chosen background color, so a later
                        ' base-to-mask pass can find them by color.
                        If srcColor.A = 0 Then
                            newSrc.SetPixel(x, y, m_A2MBackColor)
                        Else
                            ' When both options are on, semi-transparent pixels take the line
                            ' color but keep their alpha.
                            If chkA2MLineColor.Checked AndAlso srcColor.A < 255 Then
                                '透過色と半透明色の置き換えの両方が有効でアルファが255ではない
                                srcColor = Color.FromArgb(srcColor.A, m_A2MLineColor.R, m_A2MLineColor.G, m_A2MLineColor.B)
                            End If
                            ' A visible pixel that happens to equal the background color is nudged
                            ' to the fallback color. Otherwise it would be masked out along with
                            ' the real background.
                            If srcColor.R = m_A2MBackColor.R AndAlso _
                                srcColor.G = m_A2MBackColor.G AndAlso _
                                srcColor.B = m_A2MBackColor.B Then
                                srcColor = Color.FromArgb(srcColor.A, prevR, prevG, prevB)
                            End If
                            newSrc.SetPixel(x, y, srcColor)
                        End If
                    ElseIf chkA2MLineColor.Checked AndAlso srcColor.A < 255 Then
                        '半透明色の置き換えのみ有効でアルファが255ではない
                        newSrc.SetPixel(x, y, Color.FromArgb(srcColor.A, m_A2MLineColor.R, m_A2MLineColor.G, m_A2MLineColor.B))
                    Else
                        ' Neither option applies to this pixel, so it is copied unchanged.
                        newSrc.SetPixel(x, y, srcColor)
                    End If
                Next
                lblMsg.Text = "透過色変換中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%"
                statusbar.Refresh()
            Next

        Else
            ' With no recoloring, the original is used directly instead of a copy. That is why the
            ' later Dispose is guarded.
            newSrc = m_DistBitmap
        End If

        lblMsg.Text = "ベース画像生成中"
        statusbar.Refresh()
        ' RemoveAlpha forces full opacity, so pixel colors stay as stored in the transparent
        ' image.
        newMask = RemoveAlpha(newSrc)
        ' Only the temporary recolored copy is disposed; the transparent image itself stays owned
        ' by the field.
        If newSrc IsNot m_DistBitmap Then newSrc.Dispose()

        If Not m_SrcBitmap Is Nothing Then
            m_SrcBitmap.Dispose()
        End If
        m_SrcBitmap = newMask

        'マスク画像
        lblMsg.Text = "マスク画像生成中"
        statusbar.Refresh()
        ' The mask comes from the alpha of the original transparent image, not the recolored copy.
        ' Both have the same alpha anyway.
        newMask = RemoveColor(m_DistBitmap)

        If Not m_MaskBitmap Is Nothing Then
            m_MaskBitmap.Dispose()
        End If
        m_MaskBitmap = newMask

        lblMsg.Text = "処理が完了しました"
        ShowImages()

        'ベース画像の背景色を取得
        m_S2MBackColor = m_SrcBitmap.GetPixel(0, 0)
        lblS2MBackColor.BackColor = m_S2MBackColor
        nupS2MBackColorRange.Value = 0

    End Sub


    ''' <summary>
    ''' Rebuilds m_DistBitmap by pairing each base pixel's RGB with the mask's red value as its
    ''' alpha.
    ''' </summary>
    Private Sub TransMask2Alpha()

        If m_SrcBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        If m_MaskBitmap Is Nothing Then
            ' With no mask, one is first generated from the base image, using the current
            ' separation color and range.
            TransSrc2Mask()
        End If

        ' Masks loaded or pasted separately can differ in size from the base image, so the sizes
        ' must match before the per-pixel pairing.
        If (m_SrcBitmap.Width <> m_MaskBitmap.Width) OrElse (m_SrcBitmap.Height <> m_MaskBitmap.Height) Then
            MsgBox("ベース画像とマスク画像の大きさが一致しません", MsgBoxStyle.Exclamation)
            lblMsg.Text = "マスク画像をロードするか生成してください"
            Exit Sub
        End If
        Dim newAlpha As New Bitmap(m_SrcBitmap.Width, m_SrcBitmap.Height, PixelFormat.Format32bppArgb)
        Dim srcColor, maskColor As Color
        Dim gray As Integer
        Dim mx As Integer = m_SrcBitmap.Width - 1
        Dim my As Integer = m_SrcBitmap.Height - 1
        For y As Integer = 0 To my
            For x As Integer = 0 To mx
                srcColor = m_SrcBitmap.GetPixel(x, y)
                maskColor = m_MaskBitmap.GetPixel(x, y)
                ' Only red is read. Masks from GrayColor, from TransSrc2Mask and from the clear
                ' handler all have R = G = B.
                gray = maskColor.R
                ' For example, base (200,100,50) with mask red 128 gives ARGB (128,200,100,50), a
                ' half-transparent pixel.
                newAlpha.SetPixel(x, y, Color.FromArgb(gray, srcColor.R, srcColor.G, srcColor.B))
            Next
            lblMsg.Text = "透過画像生成中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%"
            statusbar.Refresh()
        Next

        If Not m_DistBitmap Is Nothing Then
            m_DistBitmap.Dispose()
        End If
        m_DistBitmap = newAlpha

        lblMsg.Text = "処理が完了しました"
        ShowImages()

    End Sub

    ''' <summary>
    ''' Builds a pure black and white mask from the base image. Pixels near m_S2MBackColor become
    ''' black, meaning transparent, and all others become white.
    ''' </summary>
    Private Sub TransSrc2Mask()

        'マスク画像の生成
        If m_SrcBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        Dim newMask As New Bitmap(m_SrcBitmap.Width, m_SrcBitmap.Height)
        Dim sColor As Color
        Dim mx As Integer = m_SrcBitmap.Width - 1
        Dim my As Integer = m_SrcBitmap.Height - 1
        Dim gray As Integer
        ' The range control is scaled per channel. Range 2 gives a threshold of 7, and range 0
        ' gives 1, so only an exact color match counts as background.
        Dim mThreshold As Integer = Convert.ToInt32(nupS2MBackColorRange.Value) * 3 + 1

        For y As Integer = 0 To my
            For x As Integer = 0 To mx
                sColor = m_SrcBitmap.GetPixel(x, y)
                gray = 0
                '背景色とそれ以外を明度のしきい値で分離
                If sColor.R > m_S2MBackColor.R Then
                    gray += CInt(sColor.R) - m_S2MBackColor.R
                Else
                    gray += CInt(m_S2MBackColor.R) - sColor.R
                End If
                If sColor.B > m_S2MBackColor.B Then
                    gray += CInt(sColor.B) - m_S2MBackColor.B
                Else
                    gray += CInt(m_S2MBackColor.B) - sColor.B
                End If
                If sColor.G > m_S2MBackColor.G Then
                    gray += CInt(sColor.G) - m_S2MBackColor.G
                Else
                    gray += CInt(m_S2MBackColor.G) - sColor.G
                End If

                If gray < mThreshold Then
                    newMask.SetPixel(x, y, Color.Black)
                Else
                    newMask.SetPixel(x, y, Color.White)
                End If

            Next
            ShowMsgLabel("マスク画像生成中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%")
        Next

        If Not m_MaskBitmap Is Nothing Then
            m_MaskBitmap.Dispose()
        End If
        m_MaskBitmap = newMask

        lblMsg.Text = "処理が完了しました"
        ShowImages()

    End Sub

    ''' <summary>
    ''' Grows the opaque area of the mask. Pure white pixels stay as they are. Every other pixel is
    ''' raised toward the scaled average of its up to 8 neighbours, but never darkened.
    ''' </summary>
    Private Sub ExpandMask()
        If m_MaskBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        Dim newMask As New Bitmap(m_MaskBitmap.Width, m_MaskBitmap.Height)
        Dim mx As Integer = m_MaskBitmap.Width - 1
        Dim my As Integer = m_MaskBitmap.Height - 1
        ' A 1x1 mask is left unchanged.
        If (mx = 0 And my = 0) Then Exit Sub
        Dim keepBorder As Boolean = chkBorder.Checked
        Dim x, y, gray, nowcolor, cnt As Integer

        For y = 0 To my
            For x = 0 To mx
                ' Reads from the old mask and writes to a new one, so each result depends only on
                ' the original neighbours.
                nowcolor = m_MaskBitmap.GetPixel(x, y).R
                If (nowcolor = 255) Then
                    newMask.SetPixel(x, y, Color.FromArgb(255, nowcolor, nowcolor, nowcolor))
                Else
                    gray = 0
                    cnt = 0
                    If y > 0 Then
                        gray += m_MaskBitmap.GetPixel(x, y - 1).R
                        cnt += 1
                        If x > 0 Then
                            gray += m_MaskBitmap.GetPixel(x - 1, y - 1).R
                            cnt += 1
                        End If
                        If x < mx Then
                            gray += m_MaskBitmap.GetPixel(x + 1, y - 1).R
                            cnt += 1
                        End If
                    End If
                    If y < my Then
                        gray += m_MaskBitmap.GetPixel(x, y + 1).R
                        cnt += 1
                        If x > 0 Then
                            gray += m_MaskBitmap.GetPixel(x - 1, y + 1).R
                            cnt += 1
                        End If
                        If x < mx Then
                            gray += m_MaskBitmap.GetPixel(x + 1, y + 1).R
                            cnt += 1
                        End If
                    End If
                    If x > 0 Then
                        gray += m_MaskBitmap.GetPixel(x - 1, y).R
                        cnt += 1
                    End If
                    If x < mx Then
                        gray += m_MaskBitmap.GetPixel(x + 1, y).R
                        cnt += 1
                    End If
                    ' With the border option, the divisor is the number of real neighbours. For
                    ' example, three 255 neighbours out of 8 give (765+4)\8 = 96, then 96*16\15 =
                    ' 102. Without it, (765*2+8)\15 = 102 as well, but missing edge neighbours
                    ' count as 0.
                    If keepBorder Then
                        gray = ((gray + 4) \ cnt) * 16 \ 15
                    Else
                        gray = (gray * 2 + 8) \ 15
                    End If

                    ' The floor keeps expansion from ever lowering a pixel's opacity.
                    If (gray < nowcolor) Then
                        gray = nowcolor
                    End If
                    ' Values within 2 of either end snap to 0 or 255, and this also clamps results
                    ' above 255, such as a corner where 769\3 = 256 and 256*16\15 = 273.
                    If gray < 2 Then
                        gray = 0
                    End If
                    If gray > 253 Then
                        gray = 255
                    End If
                    newMask.SetPixel(x, y, Color.FromArgb(255, gray, gray, gray))

                End If
            Next
            lblMsg.Text = "マスク画像生成中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%"
            statusbar.Refresh()
        Next

        m_MaskBitmap.Dispose()
        m_MaskBitmap = newMask
        lblMsg.Text = "処理が完了しました"
        ShowImages()

    End Sub

    ''' <summary>
    ''' Shrinks the opaque area of the mask. Pure black pixels stay as they are. Every other pixel
    ''' is lowered toward an average of its neighbours offset by 16, and is never lightened.
    ''' </summary>
    Private Sub CuttingMask()
        If m_MaskBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        Dim newMask As New Bitmap(m_MaskBitmap.Width, m_MaskBitmap.Height)
        Dim mx As Integer = m_MaskBitmap.Width - 1
        Dim my As Integer = m_MaskBitmap.Height - 1
        If (mx = 0 And my = 0) Then Exit Sub
        Dim keepBorder As Boolean = chkBorder.Checked
        Dim x, y, gray, nowcolor, cnt As Integer

        For y = 0 To my
            For x = 0 To mx
                nowcolor = m_MaskBitmap.GetPixel(x, y).R
                ' Fully transparent pixels cannot get any more transparent, so they are copied as
                ' they are.
                If (nowcolor = 0) Then
                    newMask.SetPixel(x, y, Color.FromArgb(255, nowcolor, nowcolor, nowcolor))
                Else
                    gray = 0
                    cnt = 0
                    If y > 0 Then
                        gray += m_MaskBitmap.GetPixel(x, y - 1).R
                        cnt += 1
                        If x > 0 Then
                            gray += m_MaskBitmap.GetPixel(x - 1, y - 1).R
                            cnt += 1
                        End If
                        If x < mx Then
                            gray += m_MaskBitmap.GetPixel(x + 1, y - 1).R
                            cnt += 1
                        End If
                    End If
                    If y < my Then
                        gray += m_MaskBitmap.GetPixel(x, y + 1).R
                        cnt += 1
                        If x > 0 Then
                            gray += m_MaskBitmap.GetPixel(x - 1, y + 1).R
                            cnt += 1
                        End If
                        If x < mx Then
                            gray += m_MaskBitmap.GetPixel(x + 1, y + 1).R
                            cnt += 1
                        End If
                    End If
                    If x > 0 Then
                        gray += m_MaskBitmap.GetPixel(x - 1, y).R
                        cnt += 1
                    End If
                    If x < mx Then
                        gray += m_MaskBitmap.GetPixel(x + 1, y).R
                        cnt += 1
                    End If
                    If keepBorder Then
                        ' A white pixel with all 8 neighbours white gives (2044\8 - 16)*16\15 =
                        ' 254, which snaps to 255. With 3 of 8 neighbours black, the sum is 1275,
                        ' giving 152 (border kept) or (2550-248)\15 = 153.
                        gray = ((gray + 4) \ cnt - 16) * 16 \ 15
                    Else
                        gray = (gray * 2 - 248) \ 15
                    End If
                    ' The ceiling keeps cutting from ever raising a pixel's opacity.
                    If (gray > nowcolor) Then
                        gray = nowcolor
                    End If
                    ' Negative results snap to 0 here. For example, all black neighbours give
                    ' (0-16)*16\15 = -17.
                    If gray < 2 Then
                        gray = 0
                    End If
                    If gray > 253 Then
                        gray = 255
                    End If
                    newMask.SetPixel(x, y, Color.FromArgb(255, gray, gray, gray))

                End If
            Next
            lblMsg.Text = "マスク画像生成中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%"
            statusbar.Refresh()
        Next

        m_MaskBitmap.Dispose()
        m_MaskBitmap = newMask
        lblMsg.Text = "処理が完了しました"
        ShowImages()


    End Sub

    ''' <summary>
    ''' Smooths the mask with a 3x3 box average that includes the centre pixel.
    ''' </summary>
    Private Sub AntiAliasMask()
        If m_MaskBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        Dim newMask As New Bitmap(m_MaskBitmap.Width, m_MaskBitmap.Height)
        Dim mx As Integer = m_MaskBitmap.Width - 1
        Dim my As Integer = m_MaskBitmap.Height - 1
        If (mx = 0 And my = 0) Then Exit Sub
        Dim keepBorder As Boolean = chkBorder.Checked
        Dim x, y, gray, cnt As Integer

        For y = 0 To my
            For x = 0 To mx
                ' The centre contributes its value plus one before the integer division.
                gray = m_MaskBitmap.GetPixel(x, y).R + 1
                cnt = 1
                If y > 0 Then
                    gray += m_MaskBitmap.GetPixel(x, y - 1).R
                    cnt += 1
                    If x > 0 Then
                        gray += m_MaskBitmap.GetPixel(x - 1, y - 1).R
                        cnt += 1
                    End If
                    If x < mx Then
                        gray += m_MaskBitmap.GetPixel(x + 1, y - 1).R
                        cnt += 1
                    End If
                End If
                If y < my Then
                    gray += m_MaskBitmap.GetPixel(x, y + 1).R
                    cnt += 1
                    If x > 0 Then
                        gray += m_MaskBitmap.GetPixel(x - 1, y + 1).R
                        cnt += 1
                    End If
                    If x < mx Then
                        gray += m_MaskBitmap.GetPixel(x + 1, y + 1).R
                        cnt += 1
                    End If
                End If
                If x > 0 Then
                    gray += m_MaskBitmap.GetPixel(x - 1, y).R
                    cnt += 1
                End If
                If x < mx Then
                    gray += m_MaskBitmap.GetPixel(x + 1, y).R
                    cnt += 1
                End If
                ' With the border option, edge pixels divide by the cells actually present. For
                ' example, an all-white corner gives 1021\4 = 255. Otherwise they divide by 9,
                ' giving 1021\9 = 113, so edges fade.
                If keepBorder Then
                    gray = gray \ cnt
                Else
                    gray = gray \ 9
                End If
                If gray < 2 Then
                    gray = 0
                End If
                If gray > 253 Then
                    gray = 255
                End If
                newMask.SetPixel(x, y, Color.FromArgb(255, gray, gray, gray))
            Next
            lblMsg.Text = "マスク画像生成中 - " + ((y + 1) * 100 \ (my + 1)).ToString + "%"
            statusbar.Refresh()
        Next

        m_MaskBitmap.Dispose()
        m_MaskBitmap = newMask
        lblMsg.Text = "処理が完了しました"
        ShowImages()


    End Sub

    ''' <summary>
    ''' Returns a new opaque copy. The alpha row is zeroed and the translation row adds 1 to alpha,
    ''' so RGB passes through while every pixel becomes fully opaque.
    ''' </summary>
    Private Function RemoveAlpha(ByVal src As Bitmap) As Bitmap
        If src Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(src.Width, src.Height)
        Dim cm As New ColorMatrix(New Single()() { _
            New Single() {1, 0, 0, 0, 0}, _
            New Single() {0, 1, 0, 0, 0}, _
            New Single() {0, 0, 1, 0, 0}, _
            New Single() {0, 0, 0, 0, 0}, _
            New Single() {0, 0, 0, 1, 1}})
        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height), _
                0, 0, src.Width, src.Height, GraphicsUnit.Pixel, ia)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Returns a new opaque grayscale image of the source's alpha. The alpha input row feeds R, G
    ''' and B, and alpha is set to 1 by the translation row.
    ''' </summary>
    Private Function RemoveColor(ByVal src As Bitmap) As Bitmap
        If src Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(src.Width, src.Height)
        Dim cm As New ColorMatrix(New Single()() { _
            New Single() {0, 0, 0, 0, 0}, _
            New Single() {0, 0, 0, 0, 0}, _
            New Single() {0, 0, 0, 0, 0}, _
            New Single() {1, 1, 1, 0, 0}, _
            New Single() {0, 0, 0, 1, 1}})
        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height), _
                0, 0, src.Width, src.Height, GraphicsUnit.Pixel, ia)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Returns a new opaque grayscale image with R = G = B = 0.2R + 0.7G + 0.1B of the source. For
    ''' example, pure red (255,0,0) becomes 51.
    ''' </summary>
    Private Function GrayColor(ByVal src As Bitmap) As Bitmap
        If src Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(src.Width, src.Height)
        Dim cm As New ColorMatrix(New Single()() { _
            New Single() {0.2F, 0.2F, 0.2F, 0, 0}, _
            New Single() {0.7F, 0.7F, 0.7F, 0, 0}, _
            New Single() {0.1F, 0.1F, 0.1F, 0, 0}, _
            New Single() {0, 0, 0, 0, 0}, _
            New Single() {0, 0, 0, 1, 1}})
        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height), _
                0, 0, src.Width, src.Height, GraphicsUnit.Pixel, ia)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Returns a new bitmap that the caller owns. ShowImages disposes the previous one when it
    ''' installs the next.
    ''' </summary>
    Private Function GetDistImageWithBackimage() As Bitmap

        Dim bmp As Bitmap
        If Not m_DistBitmap Is Nothing Then
            bmp = New Bitmap(m_DistBitmap.Width, m_DistBitmap.Height)
        Else
            bmp = New Bitmap(picDist.Width, picDist.Height)
        End If

        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' Values 0 to 3 each fill the canvas with a pattern, and any other value leaves the
            ' white fill.
            If m_BackImage = 0 Then
                Dim hb As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.ForwardDiagonal, Color.LightGray, Color.Gray)
                g.FillRectangle(hb, 0, 0, bmp.Width, bmp.Height)
                hb.Dispose()
            ElseIf m_BackImage = 1 Then
                Dim hb As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DarkUpwardDiagonal, Color.LightGray, Color.DarkGray)
                g.FillRectangle(hb, 0, 0, bmp.Width, bmp.Height)
                hb.Dispose()
            ElseIf m_BackImage = 2 Then
                Dim hb As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.HorizontalBrick, Color.Brown, Color.DarkRed)
                g.FillRectangle(hb, 0, 0, bmp.Width, bmp.Height)
                hb.Dispose()
            ElseIf m_BackImage = 3 Then
                ' On a fresh bitmap the visible clip covers the whole canvas, so the gradient
                ' spans it top to bottom.
                Dim lgb As New Drawing2D.LinearGradientBrush(g.VisibleClipBounds, _
                    Color.Blue, Color.SkyBlue, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(lgb, g.VisibleClipBounds)
                lgb.Dispose()
            End If
            If Not m_DistBitmap Is Nothing Then
                ' The result is drawn at its own size, so its alpha blends over the backdrop.
                g.DrawImage(m_DistBitmap, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End If
        End Using
        Return bmp

    End Function

    ''' <summary>
    ''' Splits the width among three equal picture boxes. For example, a width of 650 gives w = 200,
    ''' with lefts at 8, 216 and 650-200-16 = 434.
    ''' </summary>
    Private Sub ResizeForm()
        '画像の表示をリサイズ
        Dim w As Integer = (Me.Width - 50) \ 3
        picSrc.Width = w
        picSrc.Left = 8
        picMask.Width = w
        picMask.Left = picSrc.Left + w + 8
        picDist.Width = w
        picDist.Left = Me.Width - w - 16
        btnBackImage.Left = picDist.Left
        pnlA2M.Left = picDist.Left
        ' This panel is right-aligned under the mask box, while the alpha-to-mask panel follows
        ' the result box.
        pnlM2A.Left = picMask.Left + w - pnlM2A.Width
        ShowImages()

    End Sub

    Private Sub ShowMsgNoTarget()
        MsgBox("処理の対象となる画像がありません", MsgBoxStyle.Exclamation)
    End Sub


    Private Sub frmMaskAlpha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts with no images, white-only preview, the default colors and empty dialog names, so
        ' the first load seeds the save name.
        ClearSrcImage()
        ClearMaskImage()
        ClearDistImage()
        ShowImages()
        ShowColorOption()
        lblMsg.Text = "ベース画像か透過画像をロードしてください"
        OpenFileDialog1.FileName = ""
        SaveFileDialog1.FileName = ""
        nupS2MBackColorRange.Value = 0
    End Sub


    Private Sub btnAlpha2Mask_Click(sender As Object, e As EventArgs) Handles btnAlpha2Mask.Click
        TransAlpha2Mask()
    End Sub

    Private Sub btnMask2Alpha_Click(sender As Object, e As EventArgs) Handles btnMask2Alpha.Click
        TransMask2Alpha()
    End Sub

    ''' <summary>
    ''' Regenerating replaces a mask the user may have edited or loaded, hence the confirmation.
    ''' </summary>
    Private Sub btnMakeMask_Click(sender As Object, e As EventArgs) Handles btnMakeMask.Click
        If m_SrcBitmap Is Nothing Then
            ShowMsgNoTarget()
            Exit Sub
        End If

        If (Not m_MaskBitmap Is Nothing) Then
            If (MsgBox("マスク画像が再生成されます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            Else
                '再生成
                ClearMaskImage()
            End If
        End If
        TransSrc2Mask()

    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves the color as it was; the swatch is refreshed either way.
    ''' </summary>
    Private Sub lblS2MBackColor_Click(sender As Object, e As EventArgs) Handles lblS2MBackColor.Click
        ColorDialog1.Color = m_S2MBackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_S2MBackColor = ColorDialog1.Color
        End If
        ShowColorOption()
    End Sub

    Private Sub lblA2MBackColor_Click(sender As Object, e As EventArgs) Handles lblA2MBackColor.Click
        ColorDialog1.Color = m_A2MBackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_A2MBackColor = ColorDialog1.Color
        End If
        ShowColorOption()
    End Sub

    Private Sub lblA2MLineColor_Click(sender As Object, e As EventArgs) Handles lblA2MLineColor.Click
        ColorDialog1.Color = m_A2MLineColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            m_A2MLineColor = ColorDialog1.Color
        End If
        ShowColorOption()
    End Sub

    ''' <summary>
    ''' Without a base image, this only clears the mask. With one, it replaces the mask with an
    ''' all-white mask of the base size, which is fully opaque under mask-to-alpha.
    ''' </summary>
    Private Sub DeleteMask_Click(sender As Object, e As EventArgs) Handles DeleteMask.Click
        If m_SrcBitmap Is Nothing Then
            If (Not m_MaskBitmap Is Nothing) Then
                If (MsgBox("マスク画像をクリアします。", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                    Exit Sub
                End If
                ClearMaskImage()
            Else
                MsgBox("すでにクリアされています。")
            End If
        Else
            If (Not m_MaskBitmap Is Nothing) Then
                If (MsgBox("マスク画像をクリアします。", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                    Exit Sub
                End If
                ClearMaskImage()
            End If
            m_MaskBitmap = New Bitmap(m_SrcBitmap.Width, m_SrcBitmap.Height, PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(m_MaskBitmap)
                g.Clear(Color.White)
            End Using
        End If
        ShowImages()

    End Sub


    ''' <summary>
    ''' ResizeEnd fires after a drag, and the layout is redone only if the width changed.
    ''' </summary>
    Private Sub frmMaskAlpha_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        If prevWindowWidth <> Me.Width Then
            prevWindowWidth = Me.Width
            ResizeForm()
        End If
    End Sub

    ''' <summary>
    ''' Resize is used to catch maximize and restore, which do not raise ResizeEnd. Minimizing is
    ''' skipped.
    ''' </summary>
    Private Sub frmMaskAlpha_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If (prevWindowState <> WindowState) Then
            prevWindowState = WindowState
            If Not prevWindowState = FormWindowState.Minimized Then
                ResizeForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycles through values 0 to 4, and the button shows the current number.
    ''' </summary>
    Private Sub btnBackImage_Click(sender As Object, e As EventArgs) Handles btnBackImage.Click
        '表示画像のバックイメージを選択
        m_BackImage = (m_BackImage + 1) Mod 5
        btnBackImage.Text = m_BackImage.ToString()
        ShowImages()
    End Sub

    Private Sub btnAAmask_Click(sender As Object, e As EventArgs) Handles btnAAmask.Click
        'マスク画像のアンチエイリアス
        AntiAliasMask()

    End Sub

    Private Sub btnExpMask_Click(sender As Object, e As EventArgs) Handles btnExpMask.Click
        'マスク画像を盛る
        ExpandMask()
    End Sub

    Private Sub btnCutMask_Click(sender As Object, e As EventArgs) Handles btnCutMask.Click
        'マスク画像を削る
        CuttingMask()
    End Sub

    ''' <summary>
    ''' A new transparent image invalidates both derived images, so all three are cleared.
    ''' </summary>
    Private Sub btnLoadDist_Click(sender As Object, e As EventArgs) Handles btnLoadDist.Click
        'Load 透過画像イメージ
        If Not m_DistBitmap Is Nothing OrElse Not m_SrcBitmap Is Nothing OrElse Not m_MaskBitmap Is Nothing Then
            If (MsgBox("全ての画像がクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearSrcImage()
        ClearMaskImage()
        ClearDistImage()
        ' Showing the empty state first detaches the disposed bitmaps from the picture boxes
        ' before the file dialog can cause a repaint.
        ShowImages()
        m_DistBitmap = LoadImage()
        ShowImages()
    End Sub

    Private Sub BtnLoadMask_Click(sender As Object, e As EventArgs) Handles btnLoadMask.Click
        'Load マスク画像イメージ
        If Not m_DistBitmap Is Nothing OrElse Not m_MaskBitmap Is Nothing Then
            If (MsgBox("マスク画像・透過画像はクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearMaskImage()
        ClearDistImage()
        ShowImages()
        Dim loaded As Bitmap = LoadImage()
        ' The loaded image is converted to opaque grayscale so the mask's red channel carries its
        ' brightness.
        m_MaskBitmap = GrayColor(loaded)
        ' GrayColor made its own copy, so the loaded bitmap is no longer needed.
        If Not loaded Is Nothing Then loaded.Dispose()
        If Not m_MaskBitmap Is Nothing Then
            lblMsg.Text = lblMsg.Text + " (不透明化・グレースケール化済)"
        End If
        ShowImages()
    End Sub

    Private Sub btnLoadSrc_Click(sender As Object, e As EventArgs) Handles btnLoadSrc.Click
        'Load ベース画像イメージ
        If Not m_DistBitmap Is Nothing OrElse Not m_SrcBitmap Is Nothing Then
            If (MsgBox("ベース画像・透過画像はクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearSrcImage()
        ClearDistImage()
        ShowImages()
        Dim loaded As Bitmap = LoadImage()
        ' The base image is made opaque, keeping only its RGB.
        m_SrcBitmap = RemoveAlpha(loaded)
        If Not loaded Is Nothing Then loaded.Dispose()
        If Not m_SrcBitmap Is Nothing Then
            ' The top-left pixel is taken as the background color for a later mask generation, and
            ' the range is reset.
            m_S2MBackColor = m_SrcBitmap.GetPixel(0, 0)
            lblS2MBackColor.BackColor = m_S2MBackColor
            nupS2MBackColorRange.Value = 0
            lblMsg.Text = lblMsg.Text + " (不透明化済)"
        End If
        ShowImages()
    End Sub


    Private Sub btnPasteDist_Click(sender As Object, e As EventArgs) Handles btnPasteDist.Click
        'Paste 透過画像イメージ
        Dim bmp As Bitmap = PasteImage()
        If bmp Is Nothing Then Exit Sub
        If Not m_DistBitmap Is Nothing OrElse Not m_SrcBitmap Is Nothing OrElse Not m_MaskBitmap Is Nothing Then
            If (MsgBox("全ての画像がクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearSrcImage()
        ClearMaskImage()
        ClearDistImage()
        ShowImages()
        m_DistBitmap = bmp
        ShowImages()

    End Sub

    Private Sub btnPasteMask_Click(sender As Object, e As EventArgs) Handles btnPasteMask.Click
        'Paste マスク画像イメージ
        Dim bmp As Bitmap = PasteImage()
        If bmp Is Nothing Then Exit Sub
        If Not m_DistBitmap Is Nothing OrElse Not m_MaskBitmap Is Nothing Then
            If (MsgBox("マスク画像・透過画像はクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearMaskImage()
        ClearDistImage()
        ShowImages()
        ' As with loading, the pasted image becomes an opaque grayscale mask, and the pasted
        ' bitmap is released afterwards.
        m_MaskBitmap = GrayColor(bmp)
        bmp.Dispose()
        If Not m_MaskBitmap Is Nothing Then
            lblMsg.Text = lblMsg.Text + " (不透明化・グレースケール化済)"
        End If
        ShowImages()

    End Sub

    Private Sub btnPasteSrc_Click(sender As Object, e As EventArgs) Handles btnPasteSrc.Click
        'Paste ベース画像イメージ
        Dim bmp As Bitmap = PasteImage()
        If bmp Is Nothing Then Exit Sub
        If Not m_DistBitmap Is Nothing OrElse Not m_SrcBitmap Is Nothing Then
            If (MsgBox("ベース画像・透過画像はクリアされます", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If
        ClearSrcImage()
        ClearDistImage()
        ShowImages()
        ' As with loading, the base image is made opaque and its top-left pixel becomes the
        ' separation color.
        m_SrcBitmap = RemoveAlpha(bmp)
        bmp.Dispose()
        If Not m_SrcBitmap Is Nothing Then
            m_S2MBackColor = m_SrcBitmap.GetPixel(0, 0)
            lblS2MBackColor.BackColor = m_S2MBackColor
            nupS2MBackColorRange.Value = 0
            lblMsg.Text = lblMsg.Text + " (不透明化済)"
        End If
        ShowImages()
    End Sub

    Private Sub btnSaveDist_Click(sender As Object, e As EventArgs) Handles btnSaveDist.Click
        'Save 透過画像イメージ
        If (m_DistBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        ' Format set 2 offers png and tga, the formats offered for keeping the alpha channel.
        SaveImage(m_DistBitmap, 2)

    End Sub

    Private Sub btnSaveMask_Click(sender As Object, e As EventArgs) Handles btnSaveMask.Click
        'Save マスク画像イメージ
        If (m_MaskBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        ' Format set 1 adds the .pna option for masks.
        SaveImage(m_MaskBitmap, 1)
    End Sub

    Private Sub btnSaveSrc_Click(sender As Object, e As EventArgs) Handles btnSaveSrc.Click
        'Save ベース画像イメージ
        If (m_SrcBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        SaveImage(m_SrcBitmap, 0)
    End Sub

    Private Sub btnCopyDist_Click(sender As Object, e As EventArgs) Handles btnCopyDist.Click
        'Copy 透過画像イメージ
        If (m_DistBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        ' The transparent image is flattened onto white for the clipboard, while the base and mask
        ' are copied as they are.
        CopyImageOnWhite(m_DistBitmap)
    End Sub

    Private Sub btnCopyMask_Click(sender As Object, e As EventArgs) Handles btnCopyMask.Click
        'Copy マスク画像イメージ
        If (m_MaskBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        CopyImage(m_MaskBitmap)
    End Sub

    Private Sub btnCopySrc_Click(sender As Object, e As EventArgs) Handles btnCopySrc.Click
        'Copy ベース画像イメージ
        If (m_SrcBitmap Is Nothing) Then
            ShowMsgNoTarget()
            Exit Sub
        End If
        CopyImage(m_SrcBitmap)
    End Sub

    ''' <summary>
    ''' Restores the separation color to the base image's top-left pixel. The range is left as it
    ''' is.
    ''' </summary>
    Private Sub lblS2MBackColorReset_Click(sender As Object, e As EventArgs) Handles lblS2MBackColorReset.Click
        'ベース画像の背景色を取得
        If m_SrcBitmap Is Nothing Then Exit Sub
        m_S2MBackColor = m_SrcBitmap.GetPixel(0, 0)
        lblS2MBackColor.BackColor = m_S2MBackColor
    End Sub
End Class
