Imports System.Drawing.Drawing2D

''' <summary>
''' One dimple of a tray: its place in the grid (Column, Row, the pixel that WriteFile stores)
''' and its colour, Color.Transparent while empty.
''' </summary>
Public Class Bead
    Public Property Column As Integer
    Public Property Row As Integer
    Private _beadColor As Color = Color.Transparent
    ''' <summary>
    ''' A colour read back from a file's pixel is never equal to Color.Transparent, so any fully
    ''' transparent colour is kept as Color.Transparent: the dimple counts as empty.
    ''' </summary>
    Public Property BeadColor() As Color
        Get
            Return _beadColor
        End Get
        Set(ByVal value As Color)
            _beadColor = If(value.A = 0, Color.Transparent, value)
        End Set
    End Property
    ''' <summary>
    ''' Where the dimple is drawn before rotation; the canvas draws under its rotation matrix.
    ''' </summary>
    Public Property Bounds As RectangleF
    ''' <summary>
    ''' The dimple's outline in control coordinates; the canvas turns it with the tray.
    ''' </summary>
    Public Property HitPath As GraphicsPath

    ''' <summary>
    ''' Bounds widened by the outline pen, so that erasing leaves no fringe.
    ''' </summary>
    Public ReadOnly Property ClearBounds() As RectangleF
        Get
            Return RectangleF.Inflate(Bounds, 2, 2)
        End Get
    End Property
End Class
