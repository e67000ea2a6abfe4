Imports System.Drawing.Drawing2D
Imports System.ComponentModel

''' <summary>
''' 带标题的Panel
''' </summary>
public class TitledIconPanel
    ' 笔刷
    private textBrush as new SolidBrush( ColorTranslator.FromHtml("#00A0E9"))
    ' 资源 
    private resources as New ComponentModel.ComponentResourceManager(GetType(TitledIconPanel))
    ' 图像
    private canvas as Bitmap
    ' 画图
    private canvasGraphics as Graphics
    ' 图标
    private iconBitmap as Bitmap

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    public sub new()
        InitializeComponent
        init
    end sub

    private sub init()
        ' The canvas matches the control size; Bitmap throws ArgumentException for a zero width or
        ' height.
        canvas = new Bitmap( me.Size.Width , me.Size.Height  )
        canvasGraphics = Graphics.FromImage( canvas )
    end sub

    ''' <summary>
    ''' 大小改变时
    ''' </summary>
    protected Overrides Sub OnResize(ByVal e as EventArgs)
        ' The old canvas and its graphics are disposed before they are replaced; the new canvas is
        ' at least 1 x 1 (Bitmap throws for a zero width or height) and gets the icon and the title.
        Me.canvasGraphics.Dispose
        Me.canvas.Dispose
        Me.canvas = new Bitmap(Math.Max(1, me.Size.Width), Math.Max(1, me.Size.Height))
        Me.canvasGraphics = Graphics.FromImage(Me.canvas)
        DrawCanvas
        MyBase.OnResize(e)
    end sub

    ''' <summary>
    ''' Draws the canvas anew: the icon, if there is one, and the title.
    ''' </summary>
    private sub DrawCanvas()
        canvasGraphics.Clear(Color.Transparent)
        ' Icon 12 px from the left, vertically centred: panel height 40 and icon 16 gives y = 12.
        If iconBitmap IsNot Nothing Then canvasGraphics.DrawImage(iconBitmap, New PointF(12, (me.Height - iconBitmap.Height) / 2))
        ' Text is centred in the area right of x = 35, which leaves room for the icon.
        Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            canvasGraphics.DrawString(me.Text, me.Font, textBrush, New RectangleF(35, 0, Me.Width - 35, Me.Height), sf)
        End Using
    end sub

    ''' <summary>
    ''' 文本改变时
    ''' </summary>
    protected overrides sub OnTextChanged(byval e as EventArgs)
        ' The canvas is drawn anew, icon and title, so the old title does not stay under the new.
        DrawCanvas
        Me.Invalidate
        MyBase.OnTextChanged(e)
    end sub

    ''' <summary>
    ''' 重绘时
    ''' </summary>
    protected overrides sub OnPaint(byval e as PaintEventArgs)
        e.Graphics.DrawImage(canvas, 0, 0, canvas.Width, canvas.Height)
        MyBase.OnPaint(e)
    end sub

    ''' <summary>
    ''' 鼠标按下时
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e as MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' These keys must exist in this control's resource file.
            me.BackgroundImage = CType(resources.GetObject("PressImage"), Image)
        end if
        MyBase.OnMouseDown(e)
    end sub

    ''' <summary>
    ''' 鼠标移入时
    ''' </summary>
    protected overrides sub OnMouseEnter(byval e as EventArgs)
        me.BackgroundImage = CType(resources.GetObject ("UpImage"), Image)
        MyBase.OnMouseEnter(e)
    end sub

    ''' <summary>
    ''' 鼠标移出时
    ''' </summary>
    protected overrides sub OnMouseLeave(byval e as EventArgs)
        me.BackgroundImage = CType(resources.GetObject("Image"), Image)
        MyBase.OnMouseLeave(e)
    end sub

    protected overrides sub OnMouseUp(byval e as MouseEventArgs)
        if e.Button = Windows.Forms.MouseButtons.Left then
            me.BackgroundImage = CType(resources.GetObject ("Image"), Image)
        end if
        MyBase.OnMouseUp(e)
    end sub

    ''' <summary>
    ''' Icon属性
    ''' </summary>
    <Category("Appearance"), Description("Icon image.")> _
    public Property IconImage As Bitmap
       Get
           Return iconBitmap
       End Get
       Set (ByVal value As Bitmap)
            iconBitmap = value
            ' The canvas is drawn anew at once, with the title and without the old icon.
            DrawCanvas
            Me.Invalidate
       End Set
    End Property

End Class
