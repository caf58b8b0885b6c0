''' <summary>
''' Checks that the main window opens visible, shows the load prompt, and starts with a threshold of
''' 0.
''' </summary>
Public Class StartTests
    <Fact>
    Sub MainWindowOpensWithPromptAndThresholdZero()
        Using frm = OpenForm()
            Assert.True(frm.Visible)
            Assert.Equal("ベース画像か透過画像をロードしてください", frm.lblMsg.Text)
            Assert.Equal(0D, frm.nupS2MBackColorRange.Value)
        End Using
    End Sub
End Class
