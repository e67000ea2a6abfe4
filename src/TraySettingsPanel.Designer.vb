Partial Class TraySettingsPanel
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Dim com As New System.ComponentModel.ComponentResourceManager(GetType(TraySettingsPanel))
        Me.pnlSettings = New System.Windows.Forms.Panel
        Me.radioNone = New System.Windows.Forms.RadioButton
        Me.radioDesign = New System.Windows.Forms.RadioButton
        Me.radioHandSquare = New System.Windows.Forms.RadioButton
        Me.radioHandTriangle = New System.Windows.Forms.RadioButton
        Me.radioHandCircle = New System.Windows.Forms.RadioButton
        Me.btnOpen = New PictureButton
        Me.radioFile = New System.Windows.Forms.RadioButton
        Me.lblTray = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.pnlSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSettings
        '
        Me.pnlSettings.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlSettings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSettings.Controls.Add(Me.radioNone)
        Me.pnlSettings.Controls.Add(Me.radioDesign)
        Me.pnlSettings.Controls.Add(Me.radioHandSquare)
        Me.pnlSettings.Controls.Add(Me.radioHandTriangle)
        Me.pnlSettings.Controls.Add(Me.radioHandCircle)
        Me.pnlSettings.Controls.Add(Me.btnOpen)
        Me.pnlSettings.Controls.Add(Me.radioFile)
        Me.pnlSettings.Location = New System.Drawing.Point(0, 5)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(150, 88)
        Me.pnlSettings.TabIndex = 0
        '
        'radioNone
        '
        Me.radioNone.AutoSize = True
        Me.radioNone.Checked = True
        Me.radioNone.Location = New System.Drawing.Point(3, 59)
        Me.radioNone.Name = "radioNone"
        Me.radioNone.Size = New System.Drawing.Size(42, 16)
        Me.radioNone.TabIndex = 2
        Me.radioNone.TabStop = True
        Me.radioNone.Text = "なし"
        Me.radioNone.UseVisualStyleBackColor = True
        AddHandler Me.radioNone.CheckedChanged, New EventHandler(AddressOf Me.HandleNoneChecked)
        '
        'radioDesign
        '
        Me.radioDesign.AutoSize = True
        Me.radioDesign.Location = New System.Drawing.Point(3, 15)
        Me.radioDesign.Name = "radioDesign"
        Me.radioDesign.Size = New System.Drawing.Size(73, 16)
        Me.radioDesign.TabIndex = 0
        Me.radioDesign.Text = "デザイン中"
        Me.radioDesign.UseVisualStyleBackColor = True
        AddHandler Me.radioDesign.CheckedChanged, New EventHandler(AddressOf Me.HandleDesignChecked)
        '
        'radioHandSquare
        '
        Me.radioHandSquare.AutoSize = True
        Me.radioHandSquare.Location = New System.Drawing.Point(85, 88)
        Me.radioHandSquare.Name = "radioHandSquare"
        Me.radioHandSquare.Size = New System.Drawing.Size(35, 16)
        Me.radioHandSquare.TabIndex = 10012
        Me.radioHandSquare.Text = "■"
        Me.radioHandSquare.UseVisualStyleBackColor = True
        Me.radioHandSquare.Visible = False
        '
        'radioHandTriangle
        '
        Me.radioHandTriangle.AutoSize = True
        Me.radioHandTriangle.Location = New System.Drawing.Point(44, 88)
        Me.radioHandTriangle.Name = "radioHandTriangle"
        Me.radioHandTriangle.Size = New System.Drawing.Size(35, 16)
        Me.radioHandTriangle.TabIndex = 10011
        Me.radioHandTriangle.Text = "▲"
        Me.radioHandTriangle.UseVisualStyleBackColor = True
        Me.radioHandTriangle.Visible = False
        '
        'radioHandCircle
        '
        Me.radioHandCircle.AutoSize = True
        Me.radioHandCircle.Location = New System.Drawing.Point(3, 88)
        Me.radioHandCircle.Name = "radioHandCircle"
        Me.radioHandCircle.Size = New System.Drawing.Size(35, 16)
        Me.radioHandCircle.TabIndex = 10010
        Me.radioHandCircle.Text = "●"
        Me.radioHandCircle.UseVisualStyleBackColor = True
        Me.radioHandCircle.Visible = False
        '
        'btnOpen
        '
        Me.btnOpen.BackColor = System.Drawing.SystemColors.Control
        Me.btnOpen.BackgroundImage = CType(com.GetObject("btnOpen.BackgroundImage"), System.Drawing.Image)
        Me.btnOpen.DefaultImage = CType(com.GetObject("btnOpen.Image"), System.Drawing.Bitmap)
        Me.btnOpen.Location = New System.Drawing.Point(62, 33)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.PressedImage = CType(com.GetObject("btnOpen.PressImage"), System.Drawing.Bitmap)
        Me.btnOpen.Size = New System.Drawing.Size(20, 20)
        Me.btnOpen.TabIndex = 1
        AddHandler Me.btnOpen.Click, New EventHandler(AddressOf Me.HandleOpenClick)
        '
        'radioFile
        '
        Me.radioFile.AutoSize = True
        Me.radioFile.Location = New System.Drawing.Point(3, 37)
        Me.radioFile.Name = "radioFile"
        Me.radioFile.Size = New System.Drawing.Size(57, 16)
        Me.radioFile.TabIndex = 1
        Me.radioFile.Text = "ファイル"
        Me.radioFile.UseVisualStyleBackColor = True
        AddHandler Me.radioFile.CheckedChanged, New EventHandler(AddressOf Me.HandleFileChecked)
        '
        'lblTray
        '
        Me.lblTray.AutoSize = True
        Me.lblTray.Location = New System.Drawing.Point(8, 0)
        Me.lblTray.Name = "lblTray"
        Me.lblTray.Size = New System.Drawing.Size(72, 12)
        Me.lblTray.TabIndex = 1
        Me.lblTray.Text = "どののトレイ？"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "wbd"
        Me.OpenFileDialog1.Filter = "ウォータービーズデザイナー (*.wbd)|*.wbd|すべてのファイル (*.*)|*.*"
        '
        'ctlPrintTraySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblTray)
        Me.Controls.Add(Me.pnlSettings)
        Me.Name = "ctlPrintTraySettings"
        Me.Size = New System.Drawing.Size(150, 102)
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private radioNone As System.Windows.Forms.RadioButton
    Private OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private pnlSettings As System.Windows.Forms.Panel
    Private radioDesign As System.Windows.Forms.RadioButton
    Private radioHandCircle As System.Windows.Forms.RadioButton
    Private radioHandTriangle As System.Windows.Forms.RadioButton
    Private radioHandSquare As System.Windows.Forms.RadioButton
    Private radioFile As System.Windows.Forms.RadioButton
    Private btnOpen As PictureButton
    Private lblTray As System.Windows.Forms.Label
End Class
