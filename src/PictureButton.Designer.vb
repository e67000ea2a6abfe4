Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

partial public class PictureButton
    inherits UserControl

    private components as IContainer

    protected overrides sub Dispose(byval disposing as Boolean)
        if disposing andalso ( components isnot nothing )
            components.Dispose
        end if
        MyBase.Dispose(disposing)
    end sub

    private sub InitializeComponent()
        me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font
        me.Name = "MyPictureButton2"
    end sub
end class
