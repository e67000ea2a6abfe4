Namespace Global.BeadDesigner
partial public class TrayEar
    inherits system.Windows.Forms.UserControl

    private components as system.ComponentModel.IContainer

    protected overrides sub Dispose(byval disposing as Boolean)
        if disposing andalso ( components isnot nothing )
            components.Dispose
        end if
        MyBase.Dispose(disposing)
    end sub

    private sub InitializeComponent()
        me.SuspendLayout()
        ' 
        ' ctlTrayEar
        ' 
        me.AllowDrop = true
        me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 12F)
        me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        me.BackColor = System.Drawing.Color.Transparent
        me.DoubleBuffered = true
        me.Name = "ctlTrayEar"
        AddHandler me.DragOver, New  System.Windows.Forms.DragEventHandler(AddressOf Me.HandleDragOver)
        AddHandler Me.Load, New  System.EventHandler(AddressOf Me.HandleLoad)
        AddHandler me.MouseDown, New  System.Windows.Forms.MouseEventHandler(AddressOf Me.HandleMouseDown)
        AddHandler me.DragEnter, New  System.Windows.Forms.DragEventHandler(AddressOf Me.HandleDragEnter)
        AddHandler me.GiveFeedback, New  System.Windows.Forms.GiveFeedbackEventHandler(AddressOf Me.HandleGiveFeedback)
        AddHandler Me.SizeChanged, New  System.EventHandler(AddressOf Me.HandleSizeChanged)
        me.ResumeLayout(false)

    end sub
end class
end namespace
