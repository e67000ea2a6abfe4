Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.button1 = New System.Windows.Forms.Button()
        Me.trayCurrent = New BeadDesigner.TrayControl()
        Me.ColorPalette = New PaletteControl()
        Me.prtDialog = New System.Windows.Forms.PrintDialog()
        Me.prtPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.btnNewTray = New BeadDesigner.TitledIconPanel()
        Me.btnFileOpen = New BeadDesigner.TitledIconPanel()
        Me.btnFileSave = New BeadDesigner.TitledIconPanel()
        Me.btnFileSaveas = New BeadDesigner.TitledIconPanel()
        Me.btnPrint = New BeadDesigner.TitledIconPanel()
        Me.btnExit = New BeadDesigner.TitledIconPanel()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.btnExit2 = New BeadDesigner.PictureButton()
        Me.btnMinimize = New BeadDesigner.PictureButton()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.menuShortCut = New System.Windows.Forms.MenuStrip()
        Me.tsmiShortCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrint5mm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrint3mm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOpenGallery = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGallery = New BeadDesigner.TitledIconPanel()
        Me.btnRotateLeft = New BeadDesigner.PictureButton()
        Me.btnRotateRight = New BeadDesigner.PictureButton()
        Me.btnPrint3mm = New BeadDesigner.TitledIconPanel()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuShortCut.SuspendLayout()
        Me.SuspendLayout()
        '
        'button1
        '
        Me.button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.button1.Location = New System.Drawing.Point(30, 474)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(84, 38)
        Me.button1.TabIndex = 9999
        Me.button1.Text = "button1"
        Me.button1.UseVisualStyleBackColor = True
        Me.button1.Visible = False
        AddHandler Me.button1.Click, AddressOf Me.ShowTraySize
        '
        'trayCurrent
        '
        Me.trayCurrent.BackColor = System.Drawing.Color.Transparent
        Me.trayCurrent.Location = New System.Drawing.Point(219, 70)
        Me.trayCurrent.Margin = New System.Windows.Forms.Padding(0)
        Me.trayCurrent.Name = "trayCurrent"
        Me.trayCurrent.Size = New System.Drawing.Size(354, 354)
        Me.trayCurrent.TabIndex = 1
        Me.trayCurrent.TabStop = False
        Me.trayCurrent.IsDirty = False
        '
        'ColorPalette
        '
        Me.ColorPalette.BackColor = System.Drawing.Color.White
        Me.ColorPalette.Location = New System.Drawing.Point(198, 436)
        Me.ColorPalette.Name = "ColorPalette"
        Me.ColorPalette.Size = New System.Drawing.Size(396, 103)
        Me.ColorPalette.TabIndex = 4
        Me.ColorPalette.TabStop = False
        '
        'prtDialog
        '
        Me.prtDialog.AllowPrintToFile = False
        Me.prtDialog.UseEXDialog = True
        '
        'prtPreviewDialog
        '
        Me.prtPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.prtPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.prtPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.prtPreviewDialog.Enabled = True
        Me.prtPreviewDialog.Icon = CType(resources.GetObject("prtPreviewDialog.Icon"), System.Drawing.Icon)
        Me.prtPreviewDialog.Name = "prtPreviewDialog"
        Me.prtPreviewDialog.UseAntiAlias = True
        Me.prtPreviewDialog.Visible = False
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.DefaultExt = "wbd"
        Me.dlgOpenFile.FileName = "*.wbd"
        Me.dlgOpenFile.Filter = "ウォータービーズデザイナー (*.wbd)|*.wbd|すべてのファイル (*.*)|*.*"
        '
        'dlgSaveFile
        '
        Me.dlgSaveFile.DefaultExt = "*.wbd"
        Me.dlgSaveFile.Filter = "ウォータービーズデザイナー (*.wbd)|*.wbd"
        Me.dlgSaveFile.SupportMultiDottedExtensions = True
        '
        'btnNewTray
        '
        Me.btnNewTray.BackgroundImage = CType(resources.GetObject("btnNewTray.BackgroundImage"), System.Drawing.Image)
        Me.btnNewTray.IconImage = CType(resources.GetObject("btnNewTray.Icon"), System.Drawing.Bitmap)
        Me.btnNewTray.Location = New System.Drawing.Point(41, 88)
        Me.btnNewTray.Name = "btnNewTray"
        Me.btnNewTray.Size = New System.Drawing.Size(125, 41)
        Me.btnNewTray.TabIndex = 10001
        AddHandler Me.btnNewTray.MouseClick, AddressOf Me.OnNewTrayClick
        '
        'btnFileOpen
        '
        Me.btnFileOpen.BackgroundImage = CType(resources.GetObject("btnFileOpen.BackgroundImage"), System.Drawing.Image)
        Me.btnFileOpen.IconImage = CType(resources.GetObject("btnFileOpen.Icon"), System.Drawing.Bitmap)
        Me.btnFileOpen.Location = New System.Drawing.Point(41, 135)
        Me.btnFileOpen.Name = "btnFileOpen"
        Me.btnFileOpen.Size = New System.Drawing.Size(125, 41)
        Me.btnFileOpen.TabIndex = 10002
        AddHandler Me.btnFileOpen.MouseClick, AddressOf Me.OnOpenFileClick
        '
        'btnFileSave
        '
        Me.btnFileSave.BackgroundImage = CType(resources.GetObject("btnFileSave.BackgroundImage"), System.Drawing.Image)
        Me.btnFileSave.IconImage = CType(resources.GetObject("btnFileSave.Icon"), System.Drawing.Bitmap)
        Me.btnFileSave.Location = New System.Drawing.Point(41, 229)
        Me.btnFileSave.Name = "btnFileSave"
        Me.btnFileSave.Size = New System.Drawing.Size(125, 41)
        Me.btnFileSave.TabIndex = 10004
        AddHandler Me.btnFileSave.MouseClick, AddressOf Me.OnSaveFileClick
        '
        'btnFileSaveas
        '
        Me.btnFileSaveas.BackgroundImage = CType(resources.GetObject("btnFileSaveas.BackgroundImage"), System.Drawing.Image)
        Me.btnFileSaveas.IconImage = CType(resources.GetObject("btnFileSaveas.Icon"), System.Drawing.Bitmap)
        Me.btnFileSaveas.Location = New System.Drawing.Point(41, 276)
        Me.btnFileSaveas.Name = "btnFileSaveas"
        Me.btnFileSaveas.Size = New System.Drawing.Size(125, 41)
        Me.btnFileSaveas.TabIndex = 10005
        AddHandler Me.btnFileSaveas.MouseClick, AddressOf Me.OnSaveAsFileClick
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.IconImage = CType(resources.GetObject("btnPrint.Icon"), System.Drawing.Bitmap)
        Me.btnPrint.Location = New System.Drawing.Point(41, 323)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(125, 41)
        Me.btnPrint.TabIndex = 10006
        AddHandler Me.btnPrint.MouseClick, AddressOf Me.OnPrint5mmClick
        '
        'btnExit
        '
        Me.btnExit.BackgroundImage = CType(resources.GetObject("btnExit.BackgroundImage"), System.Drawing.Image)
        Me.btnExit.IconImage = CType(resources.GetObject("btnExit.Icon"), System.Drawing.Bitmap)
        Me.btnExit.Location = New System.Drawing.Point(41, 417)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(125, 41)
        Me.btnExit.TabIndex = 10007
        AddHandler Me.btnExit.MouseClick, AddressOf Me.OnExitClick
        '
        'picTitle
        '
        Me.picTitle.BackColor = System.Drawing.Color.Transparent
        Me.picTitle.Enabled = False
        Me.picTitle.Image = CType(resources.GetObject("picTitle.Image"), System.Drawing.Image)
        Me.picTitle.Location = New System.Drawing.Point(41, 12)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(258, 31)
        Me.picTitle.TabIndex = 10007
        Me.picTitle.TabStop = False
        '
        'btnExit2
        '
        Me.btnExit2.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit2.BackgroundImage = CType(resources.GetObject("btnExit2.BackgroundImage"), System.Drawing.Image)
        Me.btnExit2.DefaultImage = CType(resources.GetObject("btnExit2.Image"), System.Drawing.Bitmap)
        Me.btnExit2.Location = New System.Drawing.Point(605, 19)
        Me.btnExit2.Name = "btnExit2"
        Me.btnExit2.HoverImage = Nothing
        Me.btnExit2.PressedImage = CType(resources.GetObject("btnExit2.PressImage"), System.Drawing.Bitmap)
        Me.btnExit2.Size = New System.Drawing.Size(18, 18)
        Me.btnExit2.TabIndex = 10009
        Me.btnExit2.TabStop = False
        AddHandler Me.btnExit2.MouseClick, AddressOf Me.OnExit2Click
        '
        'btnMinimize
        '
        Me.btnMinimize.BackColor = System.Drawing.SystemColors.Control
        Me.btnMinimize.BackgroundImage = CType(resources.GetObject("btnMinimize.BackgroundImage"), System.Drawing.Image)
        Me.btnMinimize.DefaultImage = CType(resources.GetObject("btnMinimize.Image"), System.Drawing.Bitmap)
        Me.btnMinimize.Location = New System.Drawing.Point(584, 19)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.HoverImage = Nothing
        Me.btnMinimize.PressedImage = CType(resources.GetObject("btnMinimize.PressImage"), System.Drawing.Bitmap)
        Me.btnMinimize.Size = New System.Drawing.Size(18, 18)
        Me.btnMinimize.TabIndex = 10008
        Me.btnMinimize.TabStop = False
        AddHandler Me.btnMinimize.MouseClick, AddressOf Me.OnMinimizeClick
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.Enabled = False
        Me.lblVersion.Location = New System.Drawing.Point(523, 54)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(100, 23)
        Me.lblVersion.TabIndex = 10010
        Me.lblVersion.Text = "Ver."
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'menuShortCut
        '
        Me.menuShortCut.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShortCut})
        Me.menuShortCut.Location = New System.Drawing.Point(0, 0)
        Me.menuShortCut.Name = "menuShortCut"
        Me.menuShortCut.Size = New System.Drawing.Size(642, 24)
        Me.menuShortCut.TabIndex = 10011
        Me.menuShortCut.Text = "menuStrip1"
        Me.menuShortCut.Visible = False
        '
        'tsmiShortCut
        '
        Me.tsmiShortCut.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNew, Me.tsmiOpen, Me.tsmiSave, Me.tsmiSaveAs, Me.tsmiPrint, Me.tsmiOpenGallery})
        Me.tsmiShortCut.Name = "tsmiShortCut"
        Me.tsmiShortCut.Size = New System.Drawing.Size(60, 20)
        Me.tsmiShortCut.Text = "Shortcut"
        '
        'tsmiNew
        '
        Me.tsmiNew.Name = "tsmiNew"
        Me.tsmiNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiNew.Size = New System.Drawing.Size(187, 22)
        Me.tsmiNew.Text = "New"
        AddHandler Me.tsmiNew.Click, AddressOf Me.OnNewMenuClick
        '
        'tsmiOpen
        '
        Me.tsmiOpen.Name = "tsmiOpen"
        Me.tsmiOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiOpen.Size = New System.Drawing.Size(187, 22)
        Me.tsmiOpen.Text = "Open"
        AddHandler Me.tsmiOpen.Click, AddressOf Me.OnOpenMenuClick
        '
        'tsmiSave
        '
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSave.Size = New System.Drawing.Size(187, 22)
        Me.tsmiSave.Text = "Save"
        AddHandler Me.tsmiSave.Click, AddressOf Me.OnSaveMenuClick
        '
        'tsmiSaveAs
        '
        Me.tsmiSaveAs.Name = "tsmiSaveAs"
        Me.tsmiSaveAs.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSaveAs.Size = New System.Drawing.Size(187, 22)
        Me.tsmiSaveAs.Text = "SaveAs"
        AddHandler Me.tsmiSaveAs.Click, AddressOf Me.OnSaveAsMenuClick
        '
        'tsmiPrint
        '
        Me.tsmiPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPrint5mm, Me.tsmiPrint3mm})
        Me.tsmiPrint.Name = "tsmiPrint"
        Me.tsmiPrint.Size = New System.Drawing.Size(187, 22)
        Me.tsmiPrint.Text = "Print"
        '
        'tsmiPrint5mm
        '
        Me.tsmiPrint5mm.Name = "tsmiPrint5mm"
        Me.tsmiPrint5mm.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiPrint5mm.Size = New System.Drawing.Size(201, 22)
        Me.tsmiPrint5mm.Text = "5mmビーズ用"
        AddHandler Me.tsmiPrint5mm.Click, AddressOf Me.OnPrint5mmMenuClick
        '
        'tsmiPrint3mm
        '
        Me.tsmiPrint3mm.Name = "tsmiPrint3mm"
        Me.tsmiPrint3mm.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiPrint3mm.Size = New System.Drawing.Size(201, 22)
        Me.tsmiPrint3mm.Text = "3mmビーズ用"
        AddHandler Me.tsmiPrint3mm.Click, AddressOf Me.OnPrint3mmMenuClick
        '
        'tsmiOpenGallery
        '
        Me.tsmiOpenGallery.Name = "tsmiOpenGallery"
        Me.tsmiOpenGallery.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsmiOpenGallery.Size = New System.Drawing.Size(187, 22)
        Me.tsmiOpenGallery.Text = "Internet Gallery"
        AddHandler Me.tsmiOpenGallery.Click, AddressOf Me.OnGalleryMenuClick
        '
        'btnGallery
        '
        Me.btnGallery.BackgroundImage = CType(resources.GetObject("btnGallery.BackgroundImage"), System.Drawing.Image)
        Me.btnGallery.IconImage = CType(resources.GetObject("btnGallery.Icon"), System.Drawing.Bitmap)
        Me.btnGallery.Location = New System.Drawing.Point(41, 182)
        Me.btnGallery.Name = "btnGallery"
        Me.btnGallery.Size = New System.Drawing.Size(125, 41)
        Me.btnGallery.TabIndex = 10003
        AddHandler Me.btnGallery.MouseClick, AddressOf Me.OnGalleryButtonClick
        '
        'btnRotateLeft
        '
        Me.btnRotateLeft.BackgroundImage = CType(resources.GetObject("btnRotateLeft.BackgroundImage"), System.Drawing.Image)
        Me.btnRotateLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnRotateLeft.DefaultImage = CType(resources.GetObject("btnRotateLeft.Image"), System.Drawing.Bitmap)
        Me.btnRotateLeft.Location = New System.Drawing.Point(183, 224)
        Me.btnRotateLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRotateLeft.Name = "btnRotateLeft"
        Me.btnRotateLeft.HoverImage = CType(resources.GetObject("btnRotateLeft.OverImage"), System.Drawing.Bitmap)
        Me.btnRotateLeft.PressedImage = CType(resources.GetObject("btnRotateLeft.PressImage"), System.Drawing.Bitmap)
        Me.btnRotateLeft.Size = New System.Drawing.Size(32, 46)
        Me.btnRotateLeft.TabIndex = 10013
        Me.btnRotateLeft.TabStop = False
        AddHandler Me.btnRotateLeft.Click, AddressOf Me.OnRotateLeftClick
        '
        'btnRotateRight
        '
        Me.btnRotateRight.BackgroundImage = CType(resources.GetObject("btnRotateRight.BackgroundImage"), System.Drawing.Image)
        Me.btnRotateRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnRotateRight.DefaultImage = CType(resources.GetObject("btnRotateRight.Image"), System.Drawing.Bitmap)
        Me.btnRotateRight.Location = New System.Drawing.Point(577, 224)
        Me.btnRotateRight.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRotateRight.Name = "btnRotateRight"
        Me.btnRotateRight.HoverImage = CType(resources.GetObject("btnRotateRight.OverImage"), System.Drawing.Bitmap)
        Me.btnRotateRight.PressedImage = CType(resources.GetObject("btnRotateRight.PressImage"), System.Drawing.Bitmap)
        Me.btnRotateRight.Size = New System.Drawing.Size(32, 46)
        Me.btnRotateRight.TabIndex = 10014
        Me.btnRotateRight.TabStop = False
        AddHandler Me.btnRotateRight.Click, AddressOf Me.OnRotateRightClick
        '
        'btnPrint3mm
        '
        Me.btnPrint3mm.BackgroundImage = CType(resources.GetObject("btnPrint3mm.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint3mm.IconImage = CType(resources.GetObject("btnPrint3mm.Icon"), System.Drawing.Bitmap)
        Me.btnPrint3mm.Location = New System.Drawing.Point(41, 370)
        Me.btnPrint3mm.Name = "btnPrint3mm"
        Me.btnPrint3mm.Size = New System.Drawing.Size(125, 41)
        Me.btnPrint3mm.TabIndex = 10015
        AddHandler Me.btnPrint3mm.MouseClick, AddressOf Me.OnPrint3mmButtonClick
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(642, 560)
        Me.Controls.Add(Me.btnPrint3mm)
        Me.Controls.Add(Me.btnRotateRight)
        Me.Controls.Add(Me.btnRotateLeft)
        Me.Controls.Add(Me.btnGallery)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.btnExit2)
        Me.Controls.Add(Me.picTitle)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnFileSaveas)
        Me.Controls.Add(Me.btnFileSave)
        Me.Controls.Add(Me.btnFileOpen)
        Me.Controls.Add(Me.btnNewTray)
        Me.Controls.Add(Me.ColorPalette)
        Me.Controls.Add(Me.trayCurrent)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.menuShortCut)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MainMenuStrip = Me.menuShortCut
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.Text = "ウォータービーズ デザイナー"
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        AddHandler Me.FormClosing, AddressOf Me.OnFormClosing
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuShortCut.ResumeLayout(False)
        Me.menuShortCut.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private button1 As System.Windows.Forms.Button
    Private trayCurrent As BeadDesigner.TrayControl
    Private ColorPalette As PaletteControl
    Private tsmiNew As System.Windows.Forms.ToolStripMenuItem
    Private tsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Private tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Private tsmiSaveAs As System.Windows.Forms.ToolStripMenuItem
    Private tsmiPrint As System.Windows.Forms.ToolStripMenuItem
    Private tsmiPrint5mm As System.Windows.Forms.ToolStripMenuItem
    Private tsmiOpenGallery As System.Windows.Forms.ToolStripMenuItem
    Private tsmiPrint3mm As System.Windows.Forms.ToolStripMenuItem
    Private tsmiShortCut As System.Windows.Forms.ToolStripMenuItem
    Private menuShortCut As System.Windows.Forms.MenuStrip
    Private lblVersion As System.Windows.Forms.Label
    Private btnMinimize As BeadDesigner.PictureButton
    Private btnExit2 As BeadDesigner.PictureButton
    Private picTitle As System.Windows.Forms.PictureBox
    Private btnExit As BeadDesigner.TitledIconPanel
    Private btnPrint As BeadDesigner.TitledIconPanel
    Private btnFileSaveas As BeadDesigner.TitledIconPanel
    Private btnFileSave As BeadDesigner.TitledIconPanel
    Private btnFileOpen As BeadDesigner.TitledIconPanel
    Private btnNewTray As BeadDesigner.TitledIconPanel
    Private dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Private dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Private btnGallery As BeadDesigner.TitledIconPanel
    Private prtPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Private btnRotateLeft As BeadDesigner.PictureButton
    Private btnRotateRight As BeadDesigner.PictureButton
    Private btnPrint3mm As BeadDesigner.TitledIconPanel
    Private prtDialog As System.Windows.Forms.PrintDialog

End Class
