Partial Class DimpleCanvas
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The buffer and the pens hold drawing handles; the buffer exists once HandleLoad ran.
        If disposing AndAlso _buffer IsNot Nothing Then _bufferGraphics.Dispose() : _buffer.Dispose()
        If disposing Then _highlightPen.Dispose() : _beadPen.Dispose() : _emptyPen.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ctlDimples
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.DoubleBuffered = True
        Me.Name = "ctlDimples"
        Me.Size = New System.Drawing.Size(400, 400)
        AddHandler Me.DragOver, AddressOf Me.HandleDragOver
        AddHandler Me.Load, AddressOf Me.HandleLoad
        AddHandler Me.MouseDown, AddressOf Me.HandleMouseDown
        AddHandler Me.MouseMove, AddressOf Me.HandleMouseMove
        AddHandler Me.MouseLeave, AddressOf Me.HandleMouseLeave
        AddHandler Me.GiveFeedback, AddressOf Me.HandleGiveFeedback
        Me.ResumeLayout(False)
    End Sub
End Class
