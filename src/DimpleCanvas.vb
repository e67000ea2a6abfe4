' Holds the dimples a tray shows and paints them, with their bead colours, into an off-screen
' bitmap that OnPaint copies to the screen. Layout waits for HandleLoad, which takes the parent
' TrayControl, creates the buffer and its Graphics, and then calls SetShape. SetShape builds a
' grid or a circle, and each dimple is drawn as it is added. The mouse handlers keep one hovered
' dimple highlighted. A press paints that dimple and starts a drag whose colour HandleDragOver
' gives to each dimple the pointer passes. Rotation turns the drawing transform and every hit path
' about the same centre, and any paint or turn marks the tray dirty.
Imports System.Drawing.Drawing2D

Public Class DimpleCanvas
    Private _shapeLabel As String = ""
    Private _shapeKey As String = ""
    ''' <summary>
    ''' Pitch between the centres of neighbouring dimples, in pixels. It also sets each dimple's
    ''' diameter (0.8 of it) and the 21-pitch canvas square.
    ''' </summary>
    Private _margin As Single
    Private _canvasSize As Size
    Private _buffer As Bitmap
    Private _bufferGraphics As Graphics
    Private _dimples As New ArrayList
    ''' <summary>
    ''' The last dimple HandleMouseMove found under the pointer. It is Nothing before the first hit
    ''' and after HandleMouseLeave; the handlers' empty Catch blocks absorb that case.
    ''' </summary>
    Private _hoverBead As Bead = Nothing
    Private _rotation As Single = 0
    Private _smoothing As SmoothingMode = SmoothingMode.AntiAlias
    Private _drawArea As Rectangle
    Private _highlightPen As New Pen(Color.Black, 2)
    Private _beadPen As New Pen(Color.Black, 2)
    Private _emptyPen As New Pen(Color.LightGray, 2)
    ''' <summary>
    ''' Cumulative turn applied to the buffer's Graphics. Rotation adds only the change in angle, so
    ''' this matrix holds the full current angle.
    ''' </summary>
    Private _drawMatrix As New Matrix
    ''' <summary>
    ''' Holds only the latest change in angle, because HitPath.Transform rewrites each path in place
    ''' and the paths already carry the earlier turns.
    ''' </summary>
    Private _pathMatrix As New Matrix
    ''' <summary>
    ''' Gap between the tray's left edge and the 21-pitch square. CentreGrid sets it, and Rotation
    ''' uses it to place the pivot.
    ''' </summary>
    Private _offset As Single
    Private _tray As TrayControl

    Friend Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only stores the shape and the pitch. The dimples are built in HandleLoad, once the parent
    ''' tray and the buffer exist.
    ''' </summary>
    Friend Sub New(ByVal shape As String, ByVal margin As Single)
        Me.New()
        _margin = margin
        _shapeKey = shape
    End Sub

    Private Sub ResizeDimples(ByVal size As Single)
    End Sub

    Friend ReadOnly Property ShapeLabel() As String
        Get
            Return _shapeLabel
        End Get
    End Property

    ''' <summary>
    ''' Sets the label and builds the matching layout; any unlisted key falls to the custom case.
    ''' Dimples are added to _dimples and drawn on the buffer without clearing either. This needs
    ''' _tray and _bufferGraphics, which HandleLoad sets up before calling it.
    ''' </summary>
    Friend Sub SetShape(ByVal shape As String)
        _shapeKey = shape
        Select Case _shapeKey
            Case "triangle"
                _shapeLabel = "さんかく"
                BuildGrid("triangle")
            Case "triangle-plate"
                _shapeLabel = "さんかく"
                BuildGrid("triangle-plate")
            Case "square"
                _shapeLabel = "しかく"
                BuildGrid("square")
            Case "square-plate"
                _shapeLabel = "しかく"
                BuildGrid("square-plate")
            Case "circle"
                _shapeLabel = "まる"
                BuildCircle()
            Case Else
                _shapeLabel = "かすたむ"
                BuildCustom()
        End Select
    End Sub

    Private Sub BuildCustom()
    End Sub

    ''' <summary>
    ''' Lays out the Column x Row grid that WriteFile stores for the shape at a pitch of _margin,
    ''' centred on the tray; triangle rows form a hex lattice, even rows half a pitch to the right.
    ''' </summary>
    Private Sub BuildGrid(ByVal shape As String)
        ' A key not listed below leaves columns and rows at 0, so the loops add nothing.
        Dim columns, rows As Integer
        Dim rowPitch As Single = _margin
        Dim stagger As Single = 0
        Select Case shape
            Case "square" : columns = 21 : rows = 21
            Case "square-plate" : columns = 22 : rows = 22
            Case "triangle" : columns = 21 : rows = 23
            Case "triangle-plate" : columns = 22 : rows = 28
        End Select
        ' Triangle rows sit sin 60° of a pitch apart, so each dimple touches the two beside it in
        ' the next row. With _margin 14 that is about 12.12 px, and the stagger is 7.
        If shape.StartsWith("triangle") Then
            rowPitch = CSng(_margin * Math.Sin(Math.PI / 3))
            stagger = _margin / 2
        End If
        Dim centre As Single = CentreGrid()
        ' Centres the widest row about the tray centre. For a square, 21 columns at pitch 14 give
        ' left = centre - 140. A triangle adds the stagger, giving centre - 143.5.
        Dim left As Single = centre - ((columns - 1) * _margin + stagger) / 2
        ' For a triangle with 23 rows, top = centre - 22 * 12.12 / 2, which is about centre -
        ' 133.4.
        Dim top As Single = centre - (rows - 1) * rowPitch / 2
        For r As Integer = 0 To rows - 1
            For c As Integer = 0 To columns - 1
                AddDimple(c, r, left + c * _margin + If(r Mod 2 = 0, stagger, 0), top + r * rowPitch)
            Next
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The rings of the circle layout in xmlLayouts.xml: ring r lies r pitches from the centre,
    ''' and bead c of it at the angle PrintHalfCircle prints it at.
    ''' </summary>
    Private Sub BuildCircle()
        Dim centre As Single = CentreGrid()
        Dim layouts As New Xml.XmlDocument
        ' The layout comes from an embedded resource with one row element per ring. The element's
        ' text is the dimple count, and its start attribute is an offset measured in dimples.
        layouts.Load(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("PrileVan.xmlLayouts.xml"))
        Dim r As Integer = 0
        For Each ring As Xml.XmlElement In layouts.SelectNodes("/Layouts/Layout[@type='circle']/rows/row")
            Dim count As Integer = CInt(ring.InnerText)
            Dim start As Single = CSng(ring.GetAttribute("start"))
            For c As Integer = 0 To count - 1
                ' Angle 0 points straight up and grows clockwise, because x uses sin and y
                ' subtracts cos in screen coordinates. With count 6 and start 0, c = 1 lands at
                ' the top and c = 0 at -60°. Ring 0 has radius 0, so all its dimples share the
                ' centre, and a count of 0 adds none.
                Dim angle As Double = 2 * Math.PI * ((c - 1) + start) / Math.Max(count, 1)
                AddDimple(c, r, CSng(centre + r * _margin * Math.Sin(angle)), CSng(centre - r * _margin * Math.Cos(angle)))
            Next
            r += 1
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The grids are laid out in a square of 21 pitches centred on the tray, so that the
    ''' rotation centre is the tray's centre; returns that centre.
    ''' </summary>
    Private Function CentreGrid() As Single
        ' Example: tray width 400 and _margin 14 give a square of 294, an _offset of 53 and a
        ' returned centre of 200, half the tray width. The one value serves as both x and y, so it
        ' takes the tray width for both axes and needs _tray set first.
        _canvasSize = New Size(CInt(_margin * 21), CInt(_margin * 21))
        _offset = (_tray.Width - _canvasSize.Width) / 2.0F
        Return _offset + _canvasSize.Width / 2.0F
    End Function

    ''' <summary>
    ''' Adds an empty dimple centred on (x, y), drawn as empty dimples are.
    ''' </summary>
    Private Sub AddDimple(ByVal column As Integer, ByVal row As Integer, ByVal x As Single, ByVal y As Single)
        Dim item As New Bead
        item.Column = column
        item.Row = row
        ' The diameter is 0.8 of the pitch, which leaves 0.2 pitch between neighbours in a row.
        ' With pitch 14, a dimple centred at (100, 100) spans 94.4 to 105.6.
        item.Bounds = New RectangleF(x - _margin * 0.4F, y - _margin * 0.4F, _margin * 0.8F, _margin * 0.8F)
        item.HitPath = New GraphicsPath
        ' The hit path starts equal to the drawn circle; only Rotation changes it afterwards.
        item.HitPath.AddEllipse(item.Bounds)
        _dimples.Add(item)
        ' Drawn without Refresh; each builder refreshes once after the whole layout is added.
        _bufferGraphics.DrawEllipse(_emptyPen, item.Bounds)
    End Sub

    ''' <summary>
    ''' The drag that HandleMouseDown starts carries the paint colour; each dimple it passes
    ''' over takes that colour.
    ''' </summary>
    Public Sub HandleDragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        If Not e.Data.GetDataPresent(GetType(Color)) Then Exit Sub
        e.Effect = DragDropEffects.Move
        ' Drag positions arrive in screen coordinates, while hit paths are in this control's
        ' client coordinates.
        Dim pt As Point = Me.PointToClient(New Point(e.X, e.Y))
        For Each item As Bead In _dimples
            ' Hit paths carry the current rotation, so the test matches where the dimple is drawn.
            ' Only the first dimple hit is painted.
            If item.HitPath.IsVisible(pt) Then
                item.BeadColor = CType(e.Data.GetData(GetType(Color)), Color)
                _bufferGraphics.SmoothingMode = SmoothingMode.None
                ' Clearing the ClearBounds area with smoothing off removes the old fill and
                ' outline before the new colour goes on.
                _bufferGraphics.FillEllipse(Brushes.White, item.ClearBounds)
                _bufferGraphics.SmoothingMode = _smoothing
                Using fill As New SolidBrush(item.BeadColor) : _bufferGraphics.FillEllipse(fill, item.Bounds) : End Using
                _bufferGraphics.DrawEllipse(_highlightPen, item.Bounds)
                Me.Refresh()
                _tray.IsDirty = True
                Exit For
            End If
        Next
    End Sub

    Public ReadOnly Property CanvasSize() As Size
        Get
            Return _canvasSize
        End Get
    End Property

    Public Sub HandleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim paintColor As Color
        ' A press on the rim or the ears turns the tray instead (TrayControl hands it to the ear).
        If _tray.IsOnRim(e.Location) Then Exit Sub
        Try
            Select Case e.Button
                ' The right button paints Transparent, which leaves the dimple white with an empty
                ' outline. Any other button does nothing.
                Case MouseButtons.Right
                    paintColor = Color.Transparent
                Case MouseButtons.Left
                    paintColor = My.Forms.MainForm.PenColor
                Case Else
                    Exit Sub
            End Select
            ' Tests the dimple HandleMouseMove last highlighted, which it keeps even after the
            ' pointer moves onto a gap. With no hovered dimple this line throws, and the empty
            ' Catch absorbs it.
            If _hoverBead.HitPath.IsVisible(e.X, e.Y) Then
                _hoverBead.BeadColor = paintColor
                With _bufferGraphics
                    _bufferGraphics.SmoothingMode = SmoothingMode.None
                    .FillEllipse(Brushes.White, _hoverBead.ClearBounds)
                    _bufferGraphics.SmoothingMode = _smoothing
                    Using fill As New SolidBrush(_hoverBead.BeadColor) : .FillEllipse(fill, _hoverBead.Bounds) : End Using
                    .DrawEllipse(_highlightPen, _hoverBead.Bounds)
                End With
                Me.Refresh()
                _tray.IsDirty = True
            End If
        Catch ex As Exception
        End Try
        ' Runs for every left or right press that is off the rim, even when no dimple was hit. A
        ' drag started from a gap therefore still paints the dimples it passes.
        Me.DoDragDrop(paintColor, DragDropEffects.Move)
    End Sub

    Public Sub HandleGiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs)
        ' Keeps the arrow cursor during the paint drag instead of the system drag cursors.
        e.UseDefaultCursors = False
        Cursor.Current = Cursors.Arrow
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' All drawing goes to _buffer, so painting is a single copy from its top-left corner.
        e.Graphics.DrawImage(_buffer, 0, 0, _buffer.Width, _buffer.Height)
    End Sub

    Public Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs)
        ' Order matters here. _tray must be set before SetShape, since CentreGrid reads its width,
        ' and the buffer Graphics must exist before AddDimple draws.
        _tray = CType(Me.Parent, TrayControl)
        ' Example: a 400 × 400 tray gives an 800 × 800 control and a 1600 × 1600 buffer.
        Me.Size = New Size(Me.Parent.Size.Width * 2, Me.Parent.Size.Height * 2)
        _buffer = New Bitmap(Me.Size.Width * 2, Me.Size.Height * 2)
        _bufferGraphics = Graphics.FromImage(_buffer)
        _bufferGraphics.SmoothingMode = _smoothing
        _bufferGraphics.CompositingQuality = CompositingQuality.Default
        SetShape(_shapeKey)
    End Sub

    Public Sub HandleMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim outlinePen As Pen
        With _bufferGraphics
            Try
                ' Each erase runs with smoothing off, as in HandleMouseDown, so that no fringe is left.
                .SmoothingMode = SmoothingMode.None
                .FillEllipse(Brushes.White, _hoverBead.ClearBounds)
                .SmoothingMode = _smoothing
                ' Returns the previous highlight to the normal outline: light grey for an empty
                ' dimple, black for a coloured one.
                If _hoverBead.BeadColor = Color.Transparent Then
                    outlinePen = _emptyPen
                Else
                    outlinePen = _beadPen
                End If
                Using fill As New SolidBrush(_hoverBead.BeadColor) : .FillEllipse(fill, _hoverBead.Bounds) : End Using
                .DrawEllipse(outlinePen, _hoverBead.Bounds)
            Catch ex As Exception
            End Try
            ' Highlights the first dimple under the pointer and makes it the hover dimple. Over a
            ' gap nothing is highlighted, but _hoverBead keeps the previous dimple.
            For Each item As Bead In _dimples
                If item.HitPath.IsVisible(e.X, e.Y) Then
                    .SmoothingMode = SmoothingMode.None
                    .FillEllipse(Brushes.White, item.ClearBounds)
                    .SmoothingMode = _smoothing
                    Using fill As New SolidBrush(item.BeadColor) : .FillEllipse(fill, item.Bounds) : End Using
                    .DrawEllipse(_highlightPen, item.Bounds)
                    _hoverBead = item
                    Exit For
                End If
            Next
        End With
        ' One Refresh covers both the restored outline and the new highlight.
        Me.Refresh()
    End Sub

    Public Sub HandleMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim outlinePen As Pen
        With _bufferGraphics
            Try
                .SmoothingMode = SmoothingMode.None
                .FillEllipse(Brushes.White, _hoverBead.ClearBounds)
                .SmoothingMode = _smoothing
                If _hoverBead.BeadColor = Color.Transparent Then
                    outlinePen = _emptyPen
                Else
                    outlinePen = _beadPen
                End If
                Using fill As New SolidBrush(_hoverBead.BeadColor) : .FillEllipse(fill, _hoverBead.Bounds) : End Using
                .DrawEllipse(outlinePen, _hoverBead.Bounds)
            Catch ex As Exception
            End Try
            ' Cleared after the redraw, so the next HandleMouseMove has no highlight to restore.
            _hoverBead = Nothing
        End With
        Me.Refresh()
    End Sub

    Public Property Rotation() As Single
        Get
            Return _rotation
        End Get
        Set(ByVal value As Single)
            Dim outlinePen As Pen
            ' RotateAt is given the change in angle, so going from 30 to 45 turns both matrices by
            ' 15 degrees. The pivot is the centre CentreGrid returned, rebuilt from _offset and
            ' the canvas square.
            _drawMatrix.RotateAt(-_rotation + value, New PointF(CSng(_offset + _canvasSize.Width / 2), CSng(_offset + _canvasSize.Height / 2)))
            _pathMatrix.Reset()
            _pathMatrix.RotateAt(-_rotation + value, New PointF(CSng(_offset + _canvasSize.Width / 2), CSng(_offset + _canvasSize.Height / 2)))
            _rotation = value
            With _bufferGraphics
                ' The whole buffer is redrawn under the new transform. Bounds stay unrotated, and
                ' the Graphics transform turns them.
                .Clear(Color.Transparent)
                .Transform = _drawMatrix
                For Each item As Bead In _dimples
                    ' Each hit path is turned by the same change, so hit tests keep matching the
                    ' drawn dimples.
                    item.HitPath.Transform(_pathMatrix)
                    If item.BeadColor = Color.Transparent Then
                        outlinePen = _emptyPen
                    Else
                        outlinePen = _beadPen
                    End If
                    Using fill As New SolidBrush(item.BeadColor) : .FillEllipse(fill, item.Bounds) : End Using
                    .DrawEllipse(outlinePen, item.Bounds)
                Next
            End With
            Me.Refresh()
            _tray.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy; TraySettingsPanel clears it and refills it directly.
    ''' </summary>
    Public ReadOnly Property Dimples() As ArrayList
        Get
            Return _dimples
        End Get
    End Property

    ''' <summary>
    ''' Setting the key only stores it and does not rebuild the layout; SetShape does that.
    ''' </summary>
    Public Property ShapeKey() As String
        Get
            Return _shapeKey
        End Get
        Set(ByVal value As String)
            _shapeKey = value
        End Set
    End Property
End Class
