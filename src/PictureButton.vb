Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' 与鼠标Drag相关联的图像按钮控件2
''' </summary>
public class PictureButton

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    public sub new()
        InitializeComponent
        
        ' 添加任何初始化在InitializeComponent调用后
    end sub

    private ppImagePress as Bitmap = nothing
    private ppImage as Bitmap = nothing
    private ppImageHover As Bitmap = nothing

    ''' <summary>
    ''' 鼠标按下时
    ''' </summary>
    protected overrides sub OnMouseDown(byval e as MouseEventArgs)
        if e.Button = Windows.Forms.MouseButtons.Left then
            ' Only the left button swaps in the pressed image.
            me.BackgroundImage = ppImagePress
        end if
        MyBase.OnMouseDown(e)
    end sub

    ''' <summary>
    ''' 鼠标进入时
    ''' </summary>
    protected overrides sub OnMouseEnter(byval e as EventArgs)
        ' With no hover image set, entering falls back to the default image instead of clearing
        ' the background.
        if ppImageHover is nothing then
            me.BackgroundImage = ppImage
        else
            me.BackgroundImage = ppImageHover
        end if
        MyBase.OnMouseEnter(e)
    end sub

    ''' <summary>
    ''' 鼠标离开时
    ''' </summary>
    protected overrides sub OnMouseLeave(byval e as EventArgs)
        me.BackgroundImage = ppImage
        MyBase.OnMouseLeave(e)
    end sub

    ''' <summary>
    ''' 鼠标弹起时
    ''' </summary>
    protected overrides sub OnMouseUp(byval e as MouseEventArgs)
        if e.Button = Windows.Forms.MouseButtons.Left then
            ' Only a release whose client coordinates lie from 0 to the width and height restores
            ' the hover or default image; otherwise the pressed image stays until the mouse leaves.
            if e.Location.X >= 0 And e.Location.Y >= 0 And e.Location.X <= me.Size.Width And e.Location.Y <= me.Size.Height then
                if ppImageHover is nothing then
                    me.BackgroundImage = ppImage
                else
                    me.BackgroundImage = ppImageHover
                end if
            end if
        end if
        MyBase.OnMouseUp(e)
    end sub

    ''' <summary>
    ''' 按下时的图像
    ''' </summary>
    <Description("Pressed Image."), _
    Category("Appearance")> _
    public property PressedImage as Bitmap
        get
            return ppImagePress
        end get
        set(value as Bitmap)
            ppImagePress = value
        end set
    end property

    ''' <summary>
    ''' Normal图像
    ''' </summary>
    <Category("Appearance"), _
    Description("Default Image.")> _
    public property DefaultImage as Bitmap
        get
            return ppImage
        end get
        set (value as Bitmap)
            ' Setting this does not repaint; the image is shown at load or on the next mouse
            ' leave.
            ppImage = value
        end set
    end property

    ''' <summary>
    ''' 鼠标悬停时的图像
    ''' </summary>
    <Category("Appearance"), _
    Description("Mouse over Image.")> _
    public property HoverImage as Bitmap
        get
            return ppImageHover
        end get
        set(value as Bitmap)
            ppImageHover = value
        end set
    end property

    ''' <summary>
    ''' 控件加载时
    ''' </summary>
    protected overrides sub OnLoad(byval e as EventArgs)
        ' The default image is the starting state before any mouse event.
        me.BackgroundImage = ppImage
        MyBase.OnLoad(e)
    end sub
end class
