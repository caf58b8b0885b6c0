Imports System.Reflection

' Tests run one at a time: each opens the real main window on the test's own thread.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the real frmMaskAlpha and reaches its private bitmap fields by reflection.
''' </summary>
Friend Module FormAccess
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Function OpenForm() As frmMaskAlpha
        Dim frm As New frmMaskAlpha()
        frm.Show()
        Return frm
    End Function

    Function GetField(frm As frmMaskAlpha, name As String) As Object
        Return GetType(frmMaskAlpha).GetField(name, Flags).GetValue(frm)
    End Function

    Sub SetField(frm As frmMaskAlpha, name As String, value As Object)
        GetType(frmMaskAlpha).GetField(name, Flags).SetValue(frm, value)
    End Sub

    Function CallPrivate(frm As frmMaskAlpha, name As String, arg As Bitmap) As Bitmap
        Return GetType(frmMaskAlpha).GetMethod(name, Flags).Invoke(frm, New Object() {arg})
    End Function

    ''' <summary>A 32bpp image of the given width, filled row by row with the colors.</summary>
    Function Picture(width As Integer, ParamArray colors() As Color) As Bitmap
        Dim bmp As New Bitmap(width, colors.Length \ width, Imaging.PixelFormat.Format32bppArgb)
        For i As Integer = 0 To colors.Length - 1
            bmp.SetPixel(i Mod width, i \ width, colors(i))
        Next
        Return bmp
    End Function

    ''' <summary>A gray mask of the given width, filled row by row with the values.</summary>
    Function Mask(width As Integer, ParamArray values() As Integer) As Bitmap
        Return Picture(width, values.Select(Function(v) Color.FromArgb(v, v, v)).ToArray())
    End Function

    ''' <summary>The image's pixels, row by row, as ARGB integers.</summary>
    Function Pixels(bmp As Bitmap) As Integer()
        Return Enumerable.Range(0, bmp.Width * bmp.Height).Select(Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).ToArgb()).ToArray()
    End Function

    ''' <summary>The R channel of each pixel, row by row: the gray of a mask.</summary>
    Function Grays(bmp As Bitmap) As Integer()
        Return Pixels(bmp).Select(Function(v) CInt(Color.FromArgb(v).R)).ToArray()
    End Function
End Module
