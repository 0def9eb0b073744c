<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDifference = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConvertBW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHomogenity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnhance = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboLang = New System.Windows.Forms.ToolStripComboBox()
        Me.pgSettings = New System.Windows.Forms.PropertyGrid()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.mnuMain.SuspendLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuFilters, Me.cboLang})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(800, 27)
        Me.mnuMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "Open..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        '
        'mnuFilters
        '
        Me.mnuFilters.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDifference, Me.mnuConvertBW, Me.mnuHomogenity, Me.mnuEnhance})
        Me.mnuFilters.Name = "mnuFilters"
        Me.mnuFilters.Text = "Filters"
        '
        'mnuDifference
        '
        Me.mnuDifference.Name = "mnuDifference"
        Me.mnuDifference.Text = "Edge detect (difference)"
        '
        'mnuConvertBW
        '
        Me.mnuConvertBW.Name = "mnuConvertBW"
        Me.mnuConvertBW.Text = "Black and white"
        '
        'mnuHomogenity
        '
        Me.mnuHomogenity.Name = "mnuHomogenity"
        Me.mnuHomogenity.Text = "Edge detect (homogenity)"
        '
        'mnuEnhance
        '
        Me.mnuEnhance.Name = "mnuEnhance"
        Me.mnuEnhance.Text = "Edge enhance"
        '
        'cboLang
        '
        Me.cboLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLang.Name = "cboLang"
        Me.cboLang.Size = New System.Drawing.Size(121, 23)
        '
        'pgSettings
        '
        Me.pgSettings.Dock = System.Windows.Forms.DockStyle.Right
        Me.pgSettings.Location = New System.Drawing.Point(540, 27)
        Me.pgSettings.Name = "pgSettings"
        Me.pgSettings.Size = New System.Drawing.Size(260, 473)
        Me.pgSettings.TabIndex = 1
        '
        'picImage
        '
        Me.picImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picImage.Location = New System.Drawing.Point(0, 27)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(540, 473)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picImage.TabIndex = 2
        Me.picImage.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.pgSettings)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "PixelSurf"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDifference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConvertBW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHomogenity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnhance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboLang As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents pgSettings As System.Windows.Forms.PropertyGrid
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

End Class
