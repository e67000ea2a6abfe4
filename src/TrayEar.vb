Imports System.Drawing.Drawing2D

''' <summary>
''' 拖染控件2
''' </summary>
public class TrayEar

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    public sub new()
        ' The pen, matrix and path must exist before InitializeComponent sizes the control.
        MyInit
        InitializeComponent

        ' 添加任何初始化在InitializeComponent调用后

    end sub

    private sub MyInit()
        linePen = new Pen(Color.LightGray, 1)
        rotateMatrix = new Matrix
        gpPath = new GraphicsPath
    end sub

    ' 边缘的宽度
    private const RimWidth as Integer = 20

    ''' <summary>
    ''' The ear's shape: the rim and the two ears, turned with the tray. Only there does it
    ''' show and take the mouse; the dimples inside the rim get it.
    ''' </summary>
    private sub SetRimRegion()
        gpPath.Reset
        gpPath.AddEllipse(0, 0, me.Width, me.Height)
        dim rgn as new Region(gpPath)
        gpPath.Reset
        gpPath.AddEllipse(RimWidth, RimWidth, me.Width - RimWidth * 2, me.Height - RimWidth * 2)
        rgn.Exclude(gpPath)
        ' Each ear with its 2 px outline.
        for each earX as Integer in new Integer() {me.Width - 34, 2}
            gpPath.Reset
            gpPath.AddEllipse(new Rectangle(earX, me.Height / 2 - 22, 34, 44))
            gpPath.Transform(rotateMatrix)
            rgn.Union(gpPath)
        next
        me.Region = rgn
    end sub

    ''' <summary>
    ''' The tray's canvas lies over the ear (a window shows nothing of its siblings through its
    ''' transparent parts), so the rim and the ears are painted on the tray beneath it.
    ''' </summary>
    private sub PaintOnTray(byval sender as object, byval e as PaintEventArgs)
        if not me.Visible then exit sub
        e.Graphics.SetClip(me.Region, CombineMode.Intersect)
        e.Graphics.DrawImage(canvas, 0, 0, canvas.Width, canvas.Height)
        e.Graphics.ResetClip
    end sub

    ' 角度
    private baseAngle as Double
    ' 拖动的角度
    private dragAngle as Double
    ' 路线
    private gpPath as GraphicsPath
    ' 画笔
    private linePen as Pen
    ' 画布
    private canvas as Bitmap
    ' 画图
    private canvasGraphics as Graphics
    ' 矩阵
    private rotateMatrix as Matrix
    ' 父容器
    private parentTray as TrayControl

    ''' <summary>
    ''' 角度
    ''' </summary>
    public property Rotation as Double
        get
            return baseAngle
        end get
        set(value as Double)
            rotateMatrix.Reset
            rotateMatrix.RotateAt(value, new PointF(me.Width / 2, me.Height / 2))
            Dim endPoint as PointF
            Dim i as Single 
            endPoint = new Point(Me.Width / 2, 0)
            With canvasGraphics
                .Clear(Color.Transparent)
                .Transform = rotateMatrix
                ' The rotation about the centre is set first, then the origin moves to the centre
                ' so the drawing below is centre-based.
                .TranslateTransform(Me.Width / 2, Me.Height / 2)
                .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' 90 diameters 2° apart span 0–178°, giving 180 spokes around the full circle.
                for i = 0 to 178  step 2
                    .DrawLine(linePen, new Point(CInt(-endPoint.X), CInt(-endPoint.Y)), endPoint)
                    .RotateTransform(2)
                next
                ' Ear 30 wide and 40 high, 2 px in from the right edge and vertically centred on
                ' the axis.
                Using earPen As New Pen(Color.Black, 2)
                    .FillEllipse(Brushes.White, _
                        New Rectangle(Me.Width / 2 - 32, -20, 30, 40))
                    .DrawEllipse(earPen, _
                        New Rectangle(Me.Width / 2 - 32, -20, 30, 40))
                    ' Matching ear 4 px in from the left edge.
                    .FillEllipse(Brushes.White, _
                        New Rectangle(-(Me.Width / 2) + 4, -20, 30, 40))
                    .DrawEllipse(earPen, _
                        New Rectangle(-(Me.Width / 2) + 4, -20, 30, 40))
                End Using
            end with
            SetRimRegion
            me.Refresh
            if parentTray isnot nothing then parentTray.Refresh
        end set
    end property

    public  sub HandleSizeChanged(byval sender as object, byval e as EventArgs)
        ' The canvas follows the size and is drawn again at the tray's angle.
        if me.Width = 0 orelse me.Height = 0 then exit sub
        canvas = new Bitmap(me.Width, me.Height)
        canvasGraphics = Graphics.FromImage(canvas)
        if parentTray is nothing then Rotation = 0 else Rotation = parentTray.TrayAngle
    end sub

    ''' <summary>
    ''' 绘制时
    ''' </summary>
    protected overrides sub OnPaint(byval e as PaintEventArgs)
        e.Graphics.DrawImage(canvas, 0, 0, canvas.Width, canvas.Height)
    end sub

    public sub HandleDragEnter(byval sender as object, byval e as system.Windows.Forms.DragEventArgs)
        if e.Data.GetDataPresent(GetType(Double)) then
            e.Effect = DragDropEffects.Move
        end if
    end sub

    public sub HandleDragOver(byval sender as object, byval e as System.Windows.Forms.DragEventArgs)
        if e.Data.GetDataPresent(gettype(Double)) then
            ' Shifting the screen point by half the size before conversion yields the cursor's
            ' offset from the control centre.
            dim clientPoint as Point = me.PointToClient(New Point(CInt(e.X - me.Width / 2), CInt(e.Y - me.Height / 2)))
            ' Both angles use atan2(x, y), so subtracting the press angle gives the turn since the
            ' press, negated and converted to degrees. Example: press angle 0 and current atan2 of
            ' -π/2 gives fDegree 90.
            dim fDegree as double = -((math.atan2(clientPoint.X, clientPoint.Y) - e.Data.GetData(GetType(Double))) * (180 / System.Math.PI))
            dragAngle = fDegree
            ' The tray follows the angle it had at the press plus the turn, so dragging never
            ' makes it jump.
            parentTray.TrayAngle = baseAngle + fDegree
        end if
    end sub

    public sub HandleGiveFeedback(byval sender as object, byval e as GiveFeedbackEventArgs)
        ' 判断效果
        e.UseDefaultCursors = false
        ' Shows an arrow instead of the drag-move cursor while turning.
        system.Windows.Forms.Cursor.Current = system.Windows.Forms.Cursors.Arrow
    end sub

    public sub HandleMouseDown(byval sender as object, byval e as system.Windows.Forms.MouseEventArgs)
        dim DxM as Single = e.X - me.Width / 2
        dim DyM as single = e.Y - me.Height / 2
        ' Remembered so each drag turns relative to where the tray started.
        baseAngle = parentTray.TrayAngle
        ' DoDragDrop blocks until the drag ends; the Double payload is the press angle in radians
        ' that HandleDragOver reads back.
        me.DoDragDrop(math.atan2(DxM, DyM), DragDropEffects.Move)
    end sub

    public sub HandleLoad(byval sender as object, byval e as EventArgs)
        parentTray = CType(me.Parent, TrayControl)
        AddHandler parentTray.Paint, AddressOf PaintOnTray
    end sub
end class
