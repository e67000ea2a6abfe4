Namespace Global.BeadDesigner
partial public class TitledIconPanel
    inherits System.Windows.Forms.Panel

    private components as System.ComponentModel.IContainer

    protected overrides sub Dispose(byval disposing as Boolean)
        if disposing andalso ( components isnot nothing )
            components.Dispose
        end if
        MyBase.Dispose(disposing)
    end sub

    private sub InitializeComponent()
        components = new System.ComponentModel.Container()
        me.DoubleBuffered = true
    end sub
end class
end namespace
