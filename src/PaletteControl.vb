''' <summary>
''' The bead colours as swatches; a left click on one makes it the main form's PenColor, and
''' the chosen swatch is outlined.
''' </summary>
Public Class PaletteControl
    Inherits UserControl

    Private Shared ReadOnly _colors As Color() = { _
        Color.White, Color.LightGray, Color.Gray, Color.Black, Color.Brown, Color.Red, _
        Color.DeepPink, Color.Pink, Color.Orange, Color.Gold, Color.Yellow, _
        Color.LightYellow, Color.YellowGreen, Color.LimeGreen, Color.Green, Color.Turquoise, _
        Color.SkyBlue, Color.DodgerBlue, Color.Blue, Color.Navy, Color.Violet, Color.Purple}
    Private Const CellSize As Integer = 36
    Private _selected As Integer = 0
    Private _selectedPen As New Pen(Color.Black, 3)

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Swatch i sits in row i \ 11, column i Mod 11 of a grid of 36-pixel cells.
    ''' </summary>
    Private Function SwatchBounds(ByVal index As Integer) As Rectangle
        Return New Rectangle((index Mod 11) * CellSize + 4, (index \ 11) * CellSize + 15, CellSize - 8, CellSize - 8)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For i As Integer = 0 To _colors.Length - 1
            e.Graphics.FillEllipse(New SolidBrush(_colors(i)), SwatchBounds(i))
            e.Graphics.DrawEllipse(Pens.Gray, SwatchBounds(i))
        Next
        e.Graphics.DrawRectangle(_selectedPen, Rectangle.Inflate(SwatchBounds(_selected), 3, 3))
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        For i As Integer = 0 To _colors.Length - 1
            If SwatchBounds(i).Contains(e.Location) Then
                _selected = i
                My.Forms.MainForm.PenColor = _colors(i)
                Me.Invalidate()
                Exit For
            End If
        Next
    End Sub
End Class
