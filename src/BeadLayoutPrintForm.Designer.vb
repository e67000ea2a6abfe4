Partial Class BeadLayoutPrintForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Private tsmiPrint As System.Windows.Forms.ToolStripMenuItem
    Private tsmiShortCut As System.Windows.Forms.ToolStripMenuItem
    Private menuShortCut As System.Windows.Forms.MenuStrip
    Private pnlControl As System.Windows.Forms.Panel
    Private ptsMiddle As TraySettingsPanel
    Private ptsBottom As TraySettingsPanel
    Private ptsTop As TraySettingsPanel
    Private pdialogPrint As System.Windows.Forms.PrintDialog
    Private btnPrint As TitledIconPanel
    Private ppvcPrint As System.Windows.Forms.PrintPreviewControl

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーでの変更にはこのプロシージャを使用してください。  
    'コード エディターを使って変更しないでください。
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BeadLayoutPrintForm))
        Me.pdialogPrint = New System.Windows.Forms.PrintDialog
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.ptsBottom = New TraySettingsPanel
        Me.ptsMiddle = New TraySettingsPanel
        Me.ptsTop = New TraySettingsPanel
        Me.btnPrint = New TitledIconPanel
        Me.ppvcPrint = New System.Windows.Forms.PrintPreviewControl
        Me.menuShortCut = New System.Windows.Forms.MenuStrip
        Me.tsmiShortCut = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlControl.SuspendLayout()
        Me.menuShortCut.SuspendLayout()
        Me.SuspendLayout()
        '
        'pdialogPrint
        '
        Me.pdialogPrint.UseEXDialog = True
        '
        'pnlControl
        '
        Me.pnlControl.AccessibleDescription = Nothing
        Me.pnlControl.AccessibleName = Nothing
        Me.pnlControl.Anchor = CType(resources.GetObject("pnlControl.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlControl.AutoScroll = CType(resources.GetObject("pnlControl.AutoScroll"), Boolean)
        Me.pnlControl.AutoSize = CType(resources.GetObject("pnlControl.AutoSize"), Boolean)
        Me.pnlControl.AutoSizeMode = CType(resources.GetObject("pnlControl.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.pnlControl.BackgroundImage = Nothing
        Me.pnlControl.BackgroundImageLayout = CType(resources.GetObject("pnlControl.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.pnlControl.Controls.Add(Me.ptsBottom)
        Me.pnlControl.Controls.Add(Me.ptsMiddle)
        Me.pnlControl.Controls.Add(Me.ptsTop)
        Me.pnlControl.Controls.Add(Me.btnPrint)
        Me.pnlControl.Dock = CType(resources.GetObject("pnlControl.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlControl.Font = Nothing
        Me.pnlControl.ImeMode = CType(resources.GetObject("pnlControl.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlControl.Location = CType(resources.GetObject("pnlControl.Location"), System.Drawing.Point)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.RightToLeft = CType(resources.GetObject("pnlControl.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlControl.Size = CType(resources.GetObject("pnlControl.Size"), System.Drawing.Size)
        Me.pnlControl.TabIndex = CType(resources.GetObject("pnlControl.TabIndex"), Integer)
        '
        'ptsBottom
        '
        Me.ptsBottom.AccessibleDescription = Nothing
        Me.ptsBottom.AccessibleName = Nothing
        Me.ptsBottom.Anchor = CType(resources.GetObject("ptsBottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ptsBottom.AutoScroll = CType(resources.GetObject("ptsBottom.AutoScroll"), Boolean)
        Me.ptsBottom.AutoSize = CType(resources.GetObject("ptsBottom.AutoSize"), Boolean)
        Me.ptsBottom.AutoSizeMode = CType(resources.GetObject("ptsBottom.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.ptsBottom.BackColor = System.Drawing.Color.Transparent
        Me.ptsBottom.BackgroundImage = Nothing
        Me.ptsBottom.BackgroundImageLayout = CType(resources.GetObject("ptsBottom.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.ptsBottom.Canvas = Nothing
        Me.ptsBottom.Dock = CType(resources.GetObject("ptsBottom.Dock"), System.Windows.Forms.DockStyle)
        Me.ptsBottom.PreviewBounds = CType(resources.GetObject("ptsBottom.DrawArea"), System.Drawing.RectangleF)
        Me.ptsBottom.SelectedMode = "none"
        Me.ptsBottom.Font = Nothing
        Me.ptsBottom.ImeMode = CType(resources.GetObject("ptsBottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ptsBottom.Location = CType(resources.GetObject("ptsBottom.Location"), System.Drawing.Point)
        Me.ptsBottom.Name = "ptsBottom"
        Me.ptsBottom.RightToLeft = CType(resources.GetObject("ptsBottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ptsBottom.Size = CType(resources.GetObject("ptsBottom.Size"), System.Drawing.Size)
        Me.ptsBottom.TabIndex = CType(resources.GetObject("ptsBottom.TabIndex"), Integer)
        '
        'ptsMiddle
        '
        Me.ptsMiddle.AccessibleDescription = Nothing
        Me.ptsMiddle.AccessibleName = Nothing
        Me.ptsMiddle.Anchor = CType(resources.GetObject("ptsMiddle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ptsMiddle.AutoScroll = CType(resources.GetObject("ptsMiddle.AutoScroll"), Boolean)
        Me.ptsMiddle.AutoSize = CType(resources.GetObject("ptsMiddle.AutoSize"), Boolean)
        Me.ptsMiddle.AutoSizeMode = CType(resources.GetObject("ptsMiddle.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.ptsMiddle.BackColor = System.Drawing.Color.Transparent
        Me.ptsMiddle.BackgroundImage = Nothing
        Me.ptsMiddle.BackgroundImageLayout = CType(resources.GetObject("ptsMiddle.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.ptsMiddle.Canvas = Nothing
        Me.ptsMiddle.Dock = CType(resources.GetObject("ptsMiddle.Dock"), System.Windows.Forms.DockStyle)
        Me.ptsMiddle.PreviewBounds = CType(resources.GetObject("ptsMiddle.DrawArea"), System.Drawing.RectangleF)
        Me.ptsMiddle.SelectedMode = "none"
        Me.ptsMiddle.Font = Nothing
        Me.ptsMiddle.ImeMode = CType(resources.GetObject("ptsMiddle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ptsMiddle.Location = CType(resources.GetObject("ptsMiddle.Location"), System.Drawing.Point)
        Me.ptsMiddle.Name = "ptsMiddle"
        Me.ptsMiddle.RightToLeft = CType(resources.GetObject("ptsMiddle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ptsMiddle.Size = CType(resources.GetObject("ptsMiddle.Size"), System.Drawing.Size)
        Me.ptsMiddle.TabIndex = CType(resources.GetObject("ptsMiddle.TabIndex"), Integer)
        '
        'ptsTop
        '
        Me.ptsTop.AccessibleDescription = Nothing
        Me.ptsTop.AccessibleName = Nothing
        Me.ptsTop.Anchor = CType(resources.GetObject("ptsTop.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ptsTop.AutoScroll = CType(resources.GetObject("ptsTop.AutoScroll"), Boolean)
        Me.ptsTop.AutoSize = CType(resources.GetObject("ptsTop.AutoSize"), Boolean)
        Me.ptsTop.AutoSizeMode = CType(resources.GetObject("ptsTop.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.ptsTop.BackColor = System.Drawing.Color.Transparent
        Me.ptsTop.BackgroundImage = Nothing
        Me.ptsTop.BackgroundImageLayout = CType(resources.GetObject("ptsTop.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.ptsTop.Canvas = Nothing
        Me.ptsTop.Dock = CType(resources.GetObject("ptsTop.Dock"), System.Windows.Forms.DockStyle)
        Me.ptsTop.PreviewBounds = CType(resources.GetObject("ptsTop.DrawArea"), System.Drawing.RectangleF)
        Me.ptsTop.SelectedMode = "none"
        Me.ptsTop.Font = Nothing
        Me.ptsTop.ImeMode = CType(resources.GetObject("ptsTop.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ptsTop.Location = CType(resources.GetObject("ptsTop.Location"), System.Drawing.Point)
        Me.ptsTop.Name = "ptsTop"
        Me.ptsTop.RightToLeft = CType(resources.GetObject("ptsTop.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ptsTop.Size = CType(resources.GetObject("ptsTop.Size"), System.Drawing.Size)
        Me.ptsTop.TabIndex = CType(resources.GetObject("ptsTop.TabIndex"), Integer)
        '
        'btnPrint
        '
        Me.btnPrint.AccessibleDescription = Nothing
        Me.btnPrint.AccessibleName = Nothing
        Me.btnPrint.Anchor = CType(resources.GetObject("btnPrint.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.AutoScroll = CType(resources.GetObject("btnPrint.AutoScroll"), Boolean)
        Me.btnPrint.AutoSize = CType(resources.GetObject("btnPrint.AutoSize"), Boolean)
        Me.btnPrint.AutoSizeMode = CType(resources.GetObject("btnPrint.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.BackgroundImageLayout = CType(resources.GetObject("btnPrint.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.btnPrint.Dock = CType(resources.GetObject("btnPrint.Dock"), System.Windows.Forms.DockStyle)
        Me.btnPrint.Font = Nothing
        Me.btnPrint.IconImage = CType(resources.GetObject("btnPrint.Icon"), System.Drawing.Bitmap)
        Me.btnPrint.ImeMode = CType(resources.GetObject("btnPrint.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnPrint.Location = CType(resources.GetObject("btnPrint.Location"), System.Drawing.Point)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.RightToLeft = CType(resources.GetObject("btnPrint.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnPrint.Size = CType(resources.GetObject("btnPrint.Size"), System.Drawing.Size)
        Me.btnPrint.TabIndex = CType(resources.GetObject("btnPrint.TabIndex"), Integer)
        AddHandler Me.btnPrint.Click, AddressOf Me.OnPrintClick
        '
        'ppvcPrint
        '
        Me.ppvcPrint.AccessibleDescription = Nothing
        Me.ppvcPrint.AccessibleName = Nothing
        Me.ppvcPrint.Anchor = CType(resources.GetObject("ppvcPrint.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ppvcPrint.BackgroundImage = Nothing
        Me.ppvcPrint.BackgroundImageLayout = CType(resources.GetObject("ppvcPrint.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.ppvcPrint.Dock = CType(resources.GetObject("ppvcPrint.Dock"), System.Windows.Forms.DockStyle)
        Me.ppvcPrint.Font = Nothing
        Me.ppvcPrint.ImeMode = CType(resources.GetObject("ppvcPrint.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ppvcPrint.Location = CType(resources.GetObject("ppvcPrint.Location"), System.Drawing.Point)
        Me.ppvcPrint.Name = "ppvcPrint"
        Me.ppvcPrint.RightToLeft = CType(resources.GetObject("ppvcPrint.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ppvcPrint.Size = CType(resources.GetObject("ppvcPrint.Size"), System.Drawing.Size)
        Me.ppvcPrint.TabIndex = CType(resources.GetObject("ppvcPrint.TabIndex"), Integer)
        '
        'menuShortCut
        '
        Me.menuShortCut.AccessibleDescription = Nothing
        Me.menuShortCut.AccessibleName = Nothing
        Me.menuShortCut.Anchor = CType(resources.GetObject("menuShortCut.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.menuShortCut.AutoSize = CType(resources.GetObject("menuShortCut.AutoSize"), Boolean)
        Me.menuShortCut.BackgroundImage = Nothing
        Me.menuShortCut.BackgroundImageLayout = CType(resources.GetObject("menuShortCut.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.menuShortCut.Dock = CType(resources.GetObject("menuShortCut.Dock"), System.Windows.Forms.DockStyle)
        Me.menuShortCut.Font = Nothing
        Me.menuShortCut.ImeMode = CType(resources.GetObject("menuShortCut.ImeMode"), System.Windows.Forms.ImeMode)
        Me.menuShortCut.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShortCut})
        Me.menuShortCut.Location = CType(resources.GetObject("menuShortCut.Location"), System.Drawing.Point)
        Me.menuShortCut.Name = "menuShortCut"
        Me.menuShortCut.RightToLeft = CType(resources.GetObject("menuShortCut.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.menuShortCut.Size = CType(resources.GetObject("menuShortCut.Size"), System.Drawing.Size)
        Me.menuShortCut.TabIndex = CType(resources.GetObject("menuShortCut.TabIndex"), Integer)
        Me.menuShortCut.Text = resources.GetString("menuShortCut.Text")
        Me.menuShortCut.Visible = CType(resources.GetObject("menuShortCut.Visible"), Boolean)
        '
        'tsmiShortCut
        '
        Me.tsmiShortCut.AccessibleDescription = Nothing
        Me.tsmiShortCut.AccessibleName = Nothing
        Me.tsmiShortCut.AutoSize = CType(resources.GetObject("tsmiShortCut.AutoSize"), Boolean)
        Me.tsmiShortCut.BackgroundImage = Nothing
        Me.tsmiShortCut.BackgroundImageLayout = CType(resources.GetObject("tsmiShortCut.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.tsmiShortCut.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPrint})
        Me.tsmiShortCut.Enabled = CType(resources.GetObject("tsmiShortCut.Enabled"), Boolean)
        Me.tsmiShortCut.ImageAlign = CType(resources.GetObject("tsmiShortCut.ImageAlign"), System.Drawing.ContentAlignment)
        Me.tsmiShortCut.ImageScaling = CType(resources.GetObject("tsmiShortCut.ImageScaling"), System.Windows.Forms.ToolStripItemImageScaling)
        Me.tsmiShortCut.Name = "tsmiShortCut"
        Me.tsmiShortCut.RightToLeftAutoMirrorImage = CType(resources.GetObject("tsmiShortCut.RightToLeftAutoMirrorImage"), Boolean)
        Me.tsmiShortCut.ShortcutKeyDisplayString = Nothing
        Me.tsmiShortCut.ShortcutKeys = CType(resources.GetObject("tsmiShortCut.ShortcutKeys"), System.Windows.Forms.Keys)
        Me.tsmiShortCut.ShowShortcutKeys = CType(resources.GetObject("tsmiShortCut.ShowShortcutKeys"), Boolean)
        Me.tsmiShortCut.Size = CType(resources.GetObject("tsmiShortCut.Size"), System.Drawing.Size)
        Me.tsmiShortCut.Text = resources.GetString("tsmiShortCut.Text")
        Me.tsmiShortCut.TextAlign = CType(resources.GetObject("tsmiShortCut.TextAlign"), System.Drawing.ContentAlignment)
        Me.tsmiShortCut.TextImageRelation = CType(resources.GetObject("tsmiShortCut.TextImageRelation"), System.Windows.Forms.TextImageRelation)
        '
        'tsmiPrint
        '
        Me.tsmiPrint.AccessibleDescription = Nothing
        Me.tsmiPrint.AccessibleName = Nothing
        Me.tsmiPrint.AutoSize = CType(resources.GetObject("tsmiPrint.AutoSize"), Boolean)
        Me.tsmiPrint.BackgroundImage = Nothing
        Me.tsmiPrint.BackgroundImageLayout = CType(resources.GetObject("tsmiPrint.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.tsmiPrint.Enabled = CType(resources.GetObject("tsmiPrint.Enabled"), Boolean)
        Me.tsmiPrint.ImageAlign = CType(resources.GetObject("tsmiPrint.ImageAlign"), System.Drawing.ContentAlignment)
        Me.tsmiPrint.ImageScaling = CType(resources.GetObject("tsmiPrint.ImageScaling"), System.Windows.Forms.ToolStripItemImageScaling)
        Me.tsmiPrint.Name = "tsmiPrint"
        Me.tsmiPrint.RightToLeftAutoMirrorImage = CType(resources.GetObject("tsmiPrint.RightToLeftAutoMirrorImage"), Boolean)
        Me.tsmiPrint.ShortcutKeyDisplayString = Nothing
        Me.tsmiPrint.ShortcutKeys = CType(resources.GetObject("tsmiPrint.ShortcutKeys"), System.Windows.Forms.Keys)
        Me.tsmiPrint.ShowShortcutKeys = CType(resources.GetObject("tsmiPrint.ShowShortcutKeys"), Boolean)
        Me.tsmiPrint.Size = CType(resources.GetObject("tsmiPrint.Size"), System.Drawing.Size)
        Me.tsmiPrint.Text = resources.GetString("tsmiPrint.Text")
        Me.tsmiPrint.TextAlign = CType(resources.GetObject("tsmiPrint.TextAlign"), System.Drawing.ContentAlignment)
        Me.tsmiPrint.TextImageRelation = CType(resources.GetObject("tsmiPrint.TextImageRelation"), System.Windows.Forms.TextImageRelation)
        AddHandler Me.tsmiPrint.Click, AddressOf Me.OnPrintMenuClick
        '
        'BeadLayoutPrintForm
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        Me.AutoScaleDimensions = CType(resources.GetObject("$this.AutoScaleDimensions"), System.Drawing.SizeF)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoSize = CType(resources.GetObject("$this.AutoSize"), Boolean)
        Me.AutoSizeMode = CType(resources.GetObject("$this.AutoSizeMode"), System.Windows.Forms.AutoSizeMode)
        Me.BackgroundImage = Nothing
        Me.BackgroundImageLayout = CType(resources.GetObject("$this.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.ppvcPrint)
        Me.Controls.Add(Me.pnlControl)
        Me.Controls.Add(Me.menuShortCut)
        Me.Font = Nothing
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MainMenuStrip = Me.menuShortCut
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.Name = "frmPrint3mm"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.RightToLeftLayout = CType(resources.GetObject("$this.RightToLeftLayout"), Boolean)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Tag = "3"
        Me.Text = resources.GetString("$this.Text")
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        Me.pnlControl.ResumeLayout(False)
        Me.menuShortCut.ResumeLayout(False)
        Me.menuShortCut.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
