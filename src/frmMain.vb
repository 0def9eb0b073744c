''' <summary>
''' Main window: shows the picture, runs the filters of clsEdges on it with the settings shown in
''' the grid, and takes its captions from the language file in the program's folder.
''' </summary>
Public Class frmMain
    Private Settings As New DataClass
    Private Lang As New DLang
    Private Edges As New clsEdges

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        pgSettings.SelectedObject = Settings
        Lang.LangFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Lang.txt")
        Dim Languages() As String = Lang.CountLanguages()
        For i As Integer = 1 To Languages.Length - 1
            cboLang.Items.Add(Languages(i))
        Next
        cboLang.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Column 0 of the language file holds the codes, which are the names of the captioned items,
    ''' so the first language in the list is column 1.
    ''' </summary>
    Private Sub cboLang_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLang.SelectedIndexChanged
        Lang.SetLanguage(cboLang.SelectedIndex + 1)
        Me.Text = Lang.GetV(Me.Name)
        For Each Item As ToolStripItem In {mnuFile, mnuOpen, mnuSave, mnuFilters, mnuDifference, mnuConvertBW, mnuHomogenity, mnuEnhance}
            Item.Text = Lang.GetV(Item.Name)
        Next
    End Sub

    ''' <summary>
    ''' Shows the picture as a 24-bit bitmap, the format the filters lock it in.
    ''' </summary>
    Public Sub LoadPicture(ByVal FileName As String)
        Using Img As New Bitmap(FileName)
            picImage.Image = New Bitmap(Img.Width, Img.Height, Imaging.PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(picImage.Image)
                g.DrawImage(Img, 0, 0, Img.Width, Img.Height)
            End Using
        End Using
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click
        If dlgOpen.ShowDialog() = DialogResult.OK Then LoadPicture(dlgOpen.FileName)
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click
        picImage.Image.Save(Settings.FileName)
    End Sub

    Private Sub mnuDifference_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDifference.Click
        Edges.EdgeDetectDifference(picImage.Image, Settings.Threshold)
        picImage.Refresh()
    End Sub

    Private Sub mnuConvertBW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuConvertBW.Click
        Edges.ConvertBW(picImage.Image, Settings.Threshold)
        picImage.Refresh()
    End Sub

    Private Sub mnuHomogenity_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHomogenity.Click
        Edges.EdgeDetectHomogenity(picImage.Image, Settings.Threshold)
        picImage.Refresh()
    End Sub

    Private Sub mnuEnhance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnhance.Click
        Edges.EdgeEnhance(picImage.Image, Settings.Threshold)
        picImage.Refresh()
    End Sub
End Class
