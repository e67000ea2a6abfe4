Partial Class TrayControl
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.trayEarControl = New TrayEar
        Me.SuspendLayout()
        '
        'TrayEar
        '
        Me.trayEarControl.AllowDrop = True
        Me.trayEarControl.BackColor = System.Drawing.Color.Transparent
        Me.trayEarControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.trayEarControl.Location = New System.Drawing.Point(0, 0)
        Me.trayEarControl.Name = "TrayEar"
        Me.trayEarControl.Size = New System.Drawing.Size(354, 354)
        Me.trayEarControl.TabIndex = 0
        '
        'ctlTray
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.trayEarControl)
        Me.Name = "ctlTray"
        Me.Size = New System.Drawing.Size(354, 354)
        AddHandler Me.Load, AddressOf Me.HandleLoad
        AddHandler Me.Paint, AddressOf Me.HandlePaint
        AddHandler Me.SizeChanged, AddressOf Me.HandleSizeChanged
        Me.ResumeLayout(False)
    End Sub

    Private trayEarControl As TrayEar
End Class
