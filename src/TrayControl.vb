' Hosts one DimpleCanvas on a round tray or a plate tray. It clips itself to the tray outline and
' paints the border and white fill behind the canvas. CreateTray builds the canvas, the clip path
' and the ear's visibility from the tray type, and HandleSizeChanged then derives the painted
' bounds. Presses and drags on the canvas that fall on the ear are passed to the ear control, and
' TrayAngle forwards the angle to both the canvas and the ear. IsDirty is the flag the canvas sets
' whenever it paints or turns.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class TrayControl
    Private _borderPen As Pen
    Private _fillBrush As SolidBrush
    Friend _dimpleCanvas As DimpleCanvas
    Private _trayType As String
    ''' <summary>
    ''' Handed to each new DimpleCanvas as its dimple pitch.
    ''' </summary>
    Private _trayMargin As Single = 14
    Private _earRadius As Single = 18
    Private _earDiameter As Single = _earRadius * 2 + 1
    Private _trayBounds As RectangleF
    Private _trayAngle As Double = 0
    Private _isDirty As Boolean = False
    Private _trayPath As New GraphicsPath

    Public Sub New()
        InitializeComponent()
        InitializeTray("square")
    End Sub

    Public Sub New(ByVal typ As String)
        InitializeComponent()
        InitializeTray(typ)
    End Sub

    ''' <summary>
    ''' CreateTray must run before HandleSizeChanged, which reads the tray type CreateTray stores.
    ''' The handlers are attached to each new canvas, since InitWithTrayType replaces the canvas.
    ''' </summary>
    Private Sub InitializeTray(ByVal typ As String)
        _borderPen = New Pen(ColorTranslator.FromHtml("#73CBD6"), 3)
        _fillBrush = New SolidBrush(Color.White)
        CreateTray(typ)
        HandleSizeChanged(Me, EventArgs.Empty)
        ' The canvas lies over the ear and hands it the mouse on the rim and the ears.
        Me._dimpleCanvas.BringToFront()
        AddHandler Me._dimpleCanvas.MouseDown, AddressOf HandleCanvasMouseDown
        AddHandler Me._dimpleCanvas.DragEnter, AddressOf trayEarControl.HandleDragEnter
        AddHandler Me._dimpleCanvas.DragOver, AddressOf trayEarControl.HandleDragOver
    End Sub

    ''' <summary>
    ''' True where the ear shows: on the rim and the ears of a tray that has them.
    ''' </summary>
    Friend Function IsOnRim(ByVal pt As Point) As Boolean
        ' Always False while the ear is hidden, as on plate trays.
        Return trayEarControl.Visible AndAlso trayEarControl.Region.IsVisible(pt)
    End Function

    Private Sub HandleCanvasMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' DimpleCanvas.HandleMouseDown exits on the same test, so a press on the rim reaches only
        ' the ear.
        If IsOnRim(e.Location) Then trayEarControl.HandleMouseDown(sender, e)
    End Sub

    ''' <summary>
    ''' Makes this a fresh, unturned tray of the given type; the old canvas and its beads go.
    ''' </summary>
    Public Sub InitWithTrayType(ByVal typ As String)
        ' The old canvas is removed and disposed before InitializeTray adds a fresh one.
        Me.Controls.Remove(Me._dimpleCanvas)
        Me._dimpleCanvas.Dispose()
        InitializeTray(typ)
        ' Reset directly rather than through TrayAngle, since the new canvas already starts at 0.
        ' IsDirty is left as it was.
        _trayAngle = 0
        trayEarControl.Rotation = 0
    End Sub

    ''' <summary>
    ''' The border runs 1 px inside the outline that CreateTray clips to.
    ''' </summary>
    Public Sub HandleSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Select Case _trayType
            Case "triangle-plate", "square-plate"
                ' Plate example: a 400 × 400 control gives a border rectangle at (18, 18) of 364 ×
                ' 364, inside the clip rectangle at (17, 17) of 366 × 366. Only the bounds change
                ' here; the clip region is not rebuilt on resize.
                _trayBounds = New RectangleF(18, 18, Me.Width - 36, Me.Height - 36)
            Case Else
                _trayBounds = New RectangleF(1, 1, Me.Width - 2, Me.Height - 2)
        End Select
        Me.Invalidate()
    End Sub

    Private Sub CreateTray(ByVal typ As String)
        _trayType = typ

        ' The canvas gets the same type key and builds its layout from it when it loads.
        Me._dimpleCanvas = New DimpleCanvas(typ, _trayMargin)
        Me.Controls.Add(Me._dimpleCanvas)

        Select Case _trayType
            Case "triangle-plate", "square-plate"
                Me.trayEarControl.Visible = False

                With Me._trayPath
                    .Reset()
                    ' Plate trays clip to a rectangle inset 17 px on each side, and their ear is
                    ' hidden.
                    .AddRectangle(New RectangleF(17, 17, Me.Size.Width - 34, Me.Size.Height - 34))
                End With
            Case Else
                Me.trayEarControl.Visible = True

                With Me._trayPath
                    .Reset()
                    ' Other types clip to the full ellipse, so the corners outside it neither draw
                    ' nor receive the mouse.
                    .AddEllipse(New RectangleF(0, 0, Me.Size.Width, Me.Size.Height))
                End With
        End Select
        Me.Region = New Region(Me._trayPath)
    End Sub

    Public Sub HandlePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        With e.Graphics
            .SmoothingMode = SmoothingMode.AntiAlias

            Select Case _trayType
                Case "triangle-plate", "square-plate"
                    ' The border is stroked first and the same bounds are then filled, so the fill
                    ' covers the inner half of the 3 px line.
                    .DrawRectangle(_borderPen, _trayBounds.X, _trayBounds.Y, _trayBounds.Width, _trayBounds.Height)
                    .FillRectangle(_fillBrush, _trayBounds)
                Case Else
                    .DrawEllipse(_borderPen, _trayBounds)
                    .FillEllipse(_fillBrush, _trayBounds)
            End Select
        End With
    End Sub

    Public ReadOnly Property TrayType() As String
        Get
            Return _trayType
        End Get
    End Property

    Public ReadOnly Property TrayMargin() As Single
        Get
            Return _trayMargin
        End Get
    End Property

    Public ReadOnly Property TrayBounds() As RectangleF
        Get
            Return _trayBounds
        End Get
    End Property

    Public ReadOnly Property BorderPen() As Pen
        Get
            Return _borderPen
        End Get
    End Property

    Public ReadOnly Property FillBrush() As Brush
        Get
            Return _fillBrush
        End Get
    End Property

    <Description("Tray angle.")> _
    <Category("Appearance")> _
    <DefaultValue(0)> _
    Public Property TrayAngle() As Double
        Get
            Return _trayAngle
        End Get
        Set(ByVal Value As Double)
            _trayAngle = Value
            ' The canvas redraws its buffer, turns its hit paths and marks the tray dirty.
            _dimpleCanvas.Rotation = CSng(Value)
            trayEarControl.Rotation = Value
        End Set
    End Property

    Public Sub HandleLoad(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
        End Set
    End Property
End Class
