''' <summary>
''' The image jobs of the main window, pressed through its buttons as a user would.
''' Masks are written as their gray values row by row.
''' </summary>
Public Class ImageJobTests
    Private Shared ReadOnly Bg As Color = Color.FromArgb(10, 20, 30)

    <Fact>
    Sub MakeMaskTurnsPixelsWithinThresholdBlack()
        Using frm = OpenForm()
            ' Channel differences from the background sum to 0, 1, 15 (below it), 30 and 31.
            SetField(frm, "m_SrcBitmap", Picture(5, Bg, Color.FromArgb(11, 20, 30), Color.FromArgb(5, 15, 25),
                                                 Color.FromArgb(20, 30, 40), Color.FromArgb(21, 30, 40)))
            SetField(frm, "m_S2MBackColor", Bg)
            frm.btnMakeMask.PerformClick()
            Assert.Equal({0, 255, 255, 255, 255}, Grays(GetField(frm, "m_MaskBitmap")))

            ' Threshold 10 gives the limit 31.
            SetField(frm, "m_MaskBitmap", Nothing)
            frm.nupS2MBackColorRange.Value = 10
            frm.btnMakeMask.PerformClick()
            Assert.Equal({0, 0, 0, 0, 255}, Grays(GetField(frm, "m_MaskBitmap")))
        End Using
    End Sub

    <Fact>
    Sub Mask2AlphaTakesAlphaFromMaskRedAndColorFromBase()
        Using frm = OpenForm()
            ' Channels of 0 and 255 keep their value when Mono's GDI+ premultiplies a semi-transparent pixel.
            SetField(frm, "m_SrcBitmap", Picture(2, Color.FromArgb(255, 0, 255), Color.FromArgb(1, 2, 3)))
            SetField(frm, "m_MaskBitmap", Picture(2, Color.FromArgb(128, 7, 9), Color.FromArgb(255, 0, 0)))
            frm.btnMask2Alpha.PerformClick()
            Assert.Equal({Color.FromArgb(128, 255, 0, 255).ToArgb(), Color.FromArgb(255, 1, 2, 3).ToArgb()},
                         Pixels(GetField(frm, "m_DistBitmap")))
        End Using
    End Sub

    <Fact>
    Sub Mask2AlphaWithoutMaskMakesOneFromBaseFirst()
        Using frm = OpenForm()
            SetField(frm, "m_SrcBitmap", Picture(2, Color.Black, Color.FromArgb(200, 100, 50)))
            frm.btnMask2Alpha.PerformClick()
            Assert.Equal({0, 255}, Grays(GetField(frm, "m_MaskBitmap")))
            Assert.Equal({Color.FromArgb(0, 0, 0, 0).ToArgb(), Color.FromArgb(200, 100, 50).ToArgb()},
                         Pixels(GetField(frm, "m_DistBitmap")))
        End Using
    End Sub

    <Fact>
    Sub Alpha2MaskSplitsAlphaIntoMaskAndResetsBackground()
        Using frm = OpenForm()
            frm.chkA2MBackColor.Checked = False
            frm.nupS2MBackColorRange.Value = 5
            SetField(frm, "m_DistBitmap", Picture(3, Color.FromArgb(255, 10, 20, 30), Color.FromArgb(128, 40, 50, 60), Color.FromArgb(0, 70, 80, 90)))
            frm.btnAlpha2Mask.PerformClick()
            Assert.Equal({255, 128, 0}, Grays(GetField(frm, "m_MaskBitmap")))
            Assert.Equal({Color.FromArgb(10, 20, 30).ToArgb(), Color.FromArgb(40, 50, 60).ToArgb(), Color.FromArgb(70, 80, 90).ToArgb()},
                         Pixels(GetField(frm, "m_SrcBitmap")))
            Assert.Equal(Color.FromArgb(10, 20, 30), GetField(frm, "m_S2MBackColor"))
            Assert.Equal(0D, frm.nupS2MBackColorRange.Value)
        End Using
    End Sub

    <Fact>
    Sub Alpha2MaskRecolorsTransparentAndSemiTransparentParts()
        Dim back As Color = Color.FromArgb(255, 128, 0)
        Dim line As Color = Color.FromArgb(0, 0, 255)
        Dim dist() As Color = {Color.FromArgb(0, 1, 2, 3), back, Color.FromArgb(128, 40, 50, 60), Color.FromArgb(255, 70, 80, 90)}
        Using frm = OpenForm()
            SetField(frm, "m_A2MBackColor", back)
            SetField(frm, "m_A2MLineColor", line)
            SetField(frm, "m_DistBitmap", Picture(4, dist))

            ' 透明部分を変換: transparent pixels take the back color, opaque ones of that color move one step.
            frm.btnAlpha2Mask.PerformClick()
            Assert.Equal({back.ToArgb(), Color.FromArgb(254, 127, 1).ToArgb(), Color.FromArgb(40, 50, 60).ToArgb(), Color.FromArgb(70, 80, 90).ToArgb()},
                         Pixels(GetField(frm, "m_SrcBitmap")))
            Assert.Equal({0, 255, 128, 255}, Grays(GetField(frm, "m_MaskBitmap")))
            Assert.Equal(back, GetField(frm, "m_S2MBackColor"))

            ' Both: semi-transparent pixels take the line color.
            frm.chkA2MLineColor.Checked = True
            frm.btnAlpha2Mask.PerformClick()
            Assert.Equal(line.ToArgb(), Pixels(GetField(frm, "m_SrcBitmap"))(2))

            ' 半透明部分を変換 alone: every pixel below alpha 255 takes the line color, and no color moves.
            frm.chkA2MBackColor.Checked = False
            frm.btnAlpha2Mask.PerformClick()
            Assert.Equal({line.ToArgb(), back.ToArgb(), line.ToArgb(), Color.FromArgb(70, 80, 90).ToArgb()},
                         Pixels(GetField(frm, "m_SrcBitmap")))
        End Using
    End Sub

    Private Shared Function MaskAfter(button As String, border As Boolean, width As Integer, ParamArray values() As Integer) As Integer()
        Using frm = OpenForm()
            frm.chkBorder.Checked = border
            SetField(frm, "m_MaskBitmap", Mask(width, values))
            DirectCast(frm.Controls.Find(button, True)(0), Button).PerformClick()
            Return Grays(GetField(frm, "m_MaskBitmap"))
        End Using
    End Function

    <Fact>
    Sub ExpandMaskGrowsFromNeighborsAndNeverDarkens()
        ' Top row white: edges average 5 neighbors with the border kept, or count missing ones as black.
        Assert.Equal({255, 255, 255, 108, 102, 108, 0, 0, 0}, MaskAfter("btnExpMask", True, 3, 255, 255, 255, 0, 0, 0, 0, 0, 0))
        Assert.Equal({255, 255, 255, 68, 102, 68, 0, 0, 0}, MaskAfter("btnExpMask", False, 3, 255, 255, 255, 0, 0, 0, 0, 0, 0))
        ' A corner with 3 white neighbors: 273 clamped to 255, or 102.
        Assert.Equal({255, 255, 255, 255}, MaskAfter("btnExpMask", True, 2, 0, 255, 255, 255))
        Assert.Equal({102, 255, 255, 255}, MaskAfter("btnExpMask", False, 2, 0, 255, 255, 255))
        ' 235 keeps its value beside black; beside it, 254 snaps to 255.
        Assert.Equal({235, 255}, MaskAfter("btnExpMask", True, 2, 235, 0))
        Assert.Equal({235, 31}, MaskAfter("btnExpMask", False, 2, 235, 0))
    End Sub

    <Fact>
    Sub CutMaskShrinksFromNeighborsAndNeverLightens()
        ' 4 of 8 neighbors white gives 119 at the center in both modes.
        Assert.Equal({255, 200, 165, 146, 119, 0, 0, 0, 0}, MaskAfter("btnCutMask", True, 3, 255, 255, 255, 255, 255, 0, 0, 0, 0))
        Assert.Equal({85, 119, 51, 85, 119, 0, 0, 0, 0}, MaskAfter("btnCutMask", False, 3, 255, 255, 255, 255, 255, 0, 0, 0, 0))
        ' All white: 254 snaps back to 255, unless missing edge neighbors count as black.
        Assert.Equal({255, 255, 255, 255, 255, 255, 255, 255, 255}, MaskAfter("btnCutMask", True, 3, 255, 255, 255, 255, 255, 255, 255, 255, 255))
        Assert.Equal({85, 153, 85, 153, 255, 153, 85, 153, 85}, MaskAfter("btnCutMask", False, 3, 255, 255, 255, 255, 255, 255, 255, 255, 255))
        ' A gray center among white stays at its own value.
        Assert.Equal({200, 221, 200, 221, 100, 221, 200, 221, 200}, MaskAfter("btnCutMask", True, 3, 255, 255, 255, 255, 100, 255, 255, 255, 255))
    End Sub

    <Fact>
    Sub BlurMaskAveragesThreeByThree()
        ' A black center among white gives 226; edges darken when missing neighbors count as black.
        Assert.Equal({191, 212, 191, 212, 226, 212, 191, 212, 191}, MaskAfter("btnAAmask", True, 3, 255, 255, 255, 255, 0, 255, 255, 255, 255))
        Assert.Equal({85, 141, 85, 141, 226, 141, 85, 141, 85}, MaskAfter("btnAAmask", False, 3, 255, 255, 255, 255, 0, 255, 255, 255, 255))
        ' 254 snaps to 255, and 1 to 0.
        Assert.Equal({255, 255, 255, 255}, MaskAfter("btnAAmask", True, 2, 255, 255, 255, 252))
        Assert.Equal({113, 113, 113, 113}, MaskAfter("btnAAmask", False, 2, 255, 255, 255, 252))
        Assert.Equal({0, 0}, MaskAfter("btnAAmask", True, 2, 2, 0))
    End Sub

    <Fact>
    Sub DeleteMaskWithBaseResetsToWhiteOfBaseSize()
        Using frm = OpenForm()
            SetField(frm, "m_SrcBitmap", Picture(3, Bg, Bg, Bg, Bg, Bg, Bg))
            frm.DeleteMask.PerformClick()
            Dim result As Bitmap = GetField(frm, "m_MaskBitmap")
            Assert.Equal(New Size(3, 2), result.Size)
            Assert.All(Grays(result), Sub(v) Assert.Equal(255, v))
        End Using
    End Sub

    <Fact>
    Sub BackImageCyclesAndShowsTransparentImageOverIt()
        Using frm = OpenForm()
            SetField(frm, "m_DistBitmap", Picture(2, Color.FromArgb(0, 0, 0, 0), Color.Red))
            For i As Integer = 1 To 4
                frm.btnBackImage.PerformClick()
                Assert.Equal(i.ToString(), frm.btnBackImage.Text)
            Next
            ' 4: plain white behind the image.
            Assert.Equal({Color.White.ToArgb(), Color.Red.ToArgb()}, Pixels(frm.picDist.Image))
            frm.btnBackImage.PerformClick()
            Assert.Equal("0", frm.btnBackImage.Text)
            Assert.NotEqual(Color.White.ToArgb(), Pixels(frm.picDist.Image)(0))
            ' Each redraw releases the preview that it replaces.
            Dim shown As Image = frm.picDist.Image
            frm.btnBackImage.PerformClick()
            Assert.Throws(Of ArgumentException)(Function() shown.Width)
        End Using
    End Sub

    <Fact>
    Sub LoadedMaskBecomesOpaqueGray()
        ' The base's RemoveAlpha and the split's RemoveColor are checked through btnAlpha2Mask above.
        Using frm = OpenForm()
            ' 0.2R + 0.7G + 0.1B, alpha forced opaque.
            Assert.Equal({Color.FromArgb(51, 51, 51).ToArgb(), Color.White.ToArgb(), Color.FromArgb(51, 51, 51).ToArgb()},
                         Pixels(CallPrivate(frm, "GrayColor", Picture(3, Color.Red, Color.White, Color.FromArgb(128, 255, 0, 0)))))
        End Using
    End Sub
End Class
