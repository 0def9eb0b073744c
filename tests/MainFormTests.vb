Imports System.Drawing.Imaging

Public Class MainFormTests
    <Fact>
    Public Sub JoinsPictureFiltersAndLanguage()
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "PixelSurfTest.png")
        Using Picture As New Bitmap(8, 8)
            Picture.SetPixel(3, 3, Color.White)
            Picture.Save(FileName, ImageFormat.Png)
        End Using
        Using Form As New frmMain
            Form.Show()
            Form.LoadPicture(FileName)
            ' The filter changes this same bitmap in place, so Shown shows its result.
            Dim Shown As Bitmap = Form.picImage.Image
            Assert.Equal(PixelFormat.Format24bppRgb, Shown.PixelFormat)
            Form.mnuDifference.PerformClick()
            ' Pixel (2,3) has the white pixel on one side and black on the other, a pair
            ' difference of 255.
            Assert.Equal(255, Shown.GetPixel(2, 3).R)
            ' Index 1 selects column 2 of the Lang.txt beside the test binaries, which the
            ' assertion expects to hold the Czech captions.
            Form.cboLang.SelectedIndex = 1
            Assert.Equal("Soubor", Form.mnuFile.Text)
        End Using
    End Sub
End Class
