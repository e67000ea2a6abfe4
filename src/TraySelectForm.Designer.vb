Partial Class TraySelectForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TraySelectForm))
        Me.btnSquare = New TitledIconPanel()
        Me.btnTriangle = New TitledIconPanel()
        Me.btnCircle = New TitledIconPanel()
        Me.btnCustom = New TitledIconPanel()
        Me.btnCancel = New TitledIconPanel()
        Me.btnTrianglePlate = New TitledIconPanel()
        Me.btnSquarePlate = New TitledIconPanel()
        Me.SuspendLayout()
        '
        'btnSquare
        '
        Me.btnSquare.BackgroundImage = CType(resources.GetObject("btnSquare.BackgroundImage"), System.Drawing.Image)
        Me.btnSquare.IconImage = CType(resources.GetObject("btnSquare.Icon"), System.Drawing.Bitmap)
        Me.btnSquare.Location = New System.Drawing.Point(179, 87)
        Me.btnSquare.Name = "btnSquare"
        Me.btnSquare.Size = New System.Drawing.Size(125, 41)
        Me.btnSquare.TabIndex = 10005
        AddHandler Me.btnSquare.Click, New System.EventHandler(AddressOf Me.OnSquareClick)
        '
        'btnTriangle
        '
        Me.btnTriangle.BackgroundImage = CType(resources.GetObject("btnTriangle.BackgroundImage"), System.Drawing.Image)
        Me.btnTriangle.IconImage = CType(resources.GetObject("btnTriangle.Icon"), System.Drawing.Bitmap)
        Me.btnTriangle.Location = New System.Drawing.Point(48, 87)
        Me.btnTriangle.Name = "btnTriangle"
        Me.btnTriangle.Size = New System.Drawing.Size(125, 41)
        Me.btnTriangle.TabIndex = 10006
        AddHandler Me.btnTriangle.Click, New System.EventHandler(AddressOf Me.OnTriangleClick)
        '
        'btnCircle
        '
        Me.btnCircle.BackgroundImage = CType(resources.GetObject("btnCircle.BackgroundImage"), System.Drawing.Image)
        Me.btnCircle.IconImage = CType(resources.GetObject("btnCircle.Icon"), System.Drawing.Bitmap)
        Me.btnCircle.Location = New System.Drawing.Point(310, 87)
        Me.btnCircle.Name = "btnCircle"
        Me.btnCircle.Size = New System.Drawing.Size(125, 41)
        Me.btnCircle.TabIndex = 10007
        AddHandler Me.btnCircle.Click, New System.EventHandler(AddressOf Me.OnCircleClick)
        '
        'btnCustom
        '
        Me.btnCustom.BackgroundImage = CType(resources.GetObject("btnCustom.BackgroundImage"), System.Drawing.Image)
        Me.btnCustom.IconImage = CType(resources.GetObject("btnCustom.Icon"), System.Drawing.Bitmap)
        Me.btnCustom.Location = New System.Drawing.Point(39, 166)
        Me.btnCustom.Name = "btnCustom"
        Me.btnCustom.Size = New System.Drawing.Size(125, 41)
        Me.btnCustom.TabIndex = 10008
        Me.btnCustom.Visible = False
        AddHandler Me.btnCustom.Click, New System.EventHandler(AddressOf Me.OnCustomClick)
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.IconImage = CType(resources.GetObject("btnCancel.Icon"), System.Drawing.Bitmap)
        Me.btnCancel.Location = New System.Drawing.Point(179, 134)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 41)
        Me.btnCancel.TabIndex = 10009
        AddHandler Me.btnCancel.Click, New System.EventHandler(AddressOf Me.OnCancelClick)
        '
        'btnTrianglePlate
        '
        Me.btnTrianglePlate.BackgroundImage = CType(resources.GetObject("btnTrianglePlate.BackgroundImage"), System.Drawing.Image)
        Me.btnTrianglePlate.IconImage = CType(resources.GetObject("btnTrianglePlate.Icon"), System.Drawing.Bitmap)
        Me.btnTrianglePlate.Location = New System.Drawing.Point(114, 40)
        Me.btnTrianglePlate.Name = "btnTrianglePlate"
        Me.btnTrianglePlate.Size = New System.Drawing.Size(125, 41)
        Me.btnTrianglePlate.TabIndex = 10010
        AddHandler Me.btnTrianglePlate.Click, New System.EventHandler(AddressOf Me.OnTrianglePlateClick)
        '
        'btnSquarePlate
        '
        Me.btnSquarePlate.BackgroundImage = CType(resources.GetObject("btnSquarePlate.BackgroundImage"), System.Drawing.Image)
        Me.btnSquarePlate.IconImage = CType(resources.GetObject("btnSquarePlate.Icon"), System.Drawing.Bitmap)
        Me.btnSquarePlate.Location = New System.Drawing.Point(245, 40)
        Me.btnSquarePlate.Name = "btnSquarePlate"
        Me.btnSquarePlate.Size = New System.Drawing.Size(125, 41)
        Me.btnSquarePlate.TabIndex = 10011
        AddHandler Me.btnSquarePlate.Click, New System.EventHandler(AddressOf Me.OnSquarePlateClick)
        '
        'frmSelectNewTray
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(482, 204)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSquarePlate)
        Me.Controls.Add(Me.btnTrianglePlate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCustom)
        Me.Controls.Add(Me.btnCircle)
        Me.Controls.Add(Me.btnTriangle)
        Me.Controls.Add(Me.btnSquare)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectNewTray"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSelectNewTray"
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.OnFormLoad)
        Me.ResumeLayout(False)

    End Sub
    Private btnTrianglePlate As TitledIconPanel
    Private btnSquarePlate As TitledIconPanel
    Private btnCancel As TitledIconPanel
    Private btnCustom As TitledIconPanel
    Private btnCircle As TitledIconPanel
    Private btnTriangle As TitledIconPanel
    Private btnSquare As TitledIconPanel
End Class
