''' <summary>
''' Tests that drive the running program with real pointer events through xdotool and then check the
''' tray model. They cover the shape a new tray takes, the grid each shape's dimples fill, painting
''' by click and by drag, and turning by the arrow buttons and by the rim. Each test runs the
''' program afresh on its own thread through RunProgram, with the licence dialog answered OK, and
''' closes the window unsaved after the body.
''' </summary>
Public Class DesignTests
    <Fact>
    Public Sub NewTrayTakesTheChosenShapeAndCancelLeavesTheTray()
        RunProgram(Sub(main)
                       Dim tray As TrayControl = TrayOf(main)
                       ' NewDocument opens a TraySelectForm modally; the answer calls its triangle
                       ' handler directly, as a click on that button would.
                       Answering(Sub() main.NewDocument(), Sub(f) CType(f, TraySelectForm).OnTriangleClick(Nothing, EventArgs.Empty))
                       Assert.Equal("triangle", tray.TrayType)
                       ' 21 * 23 = 483, one dimple for each cell of the triangle's 21 by 23 grid.
                       Assert.Equal(21 * 23, main.TrayGrid.Dimples.Count)
                       Assert.False(tray.IsDirty)
                       ' Cancel on the same form must leave the triangle tray in place.
                       Answering(Sub() main.NewDocument(), Sub(f) CType(f, TraySelectForm).OnCancelClick(Nothing, EventArgs.Empty))
                       Assert.Equal("triangle", tray.TrayType)
                   End Sub)
    End Sub

    <Fact>
    Public Sub EveryShapesDimplesFitTheGridItsFileStoresOncePerPixel()
        ' The grid, in columns by rows, whose pixels each shape's file stores; a bead's Column and
        ' Row name its pixel.
        Dim grids As New Dictionary(Of String, Size) From {
            {"square", New Size(21, 21)}, {"square-plate", New Size(22, 22)}, {"triangle", New Size(21, 23)},
            {"triangle-plate", New Size(22, 28)}, {"circle", New Size(63, 11)}}
        RunProgram(Sub(main)
                       For Each grid As KeyValuePair(Of String, Size) In grids
                           ' InitWithTrayType rebuilds the dimples directly, with no dialog to
                           ' answer.
                           TrayOf(main).InitWithTrayType(grid.Key)
                           Dim beads As List(Of Bead) = main.TrayGrid.Dimples.Cast(Of Bead)().ToList()
                           Assert.NotEmpty(beads)
                           ' A rectangle from the origin holds columns 0 to width - 1 and rows 0
                           ' to height - 1; for the 63 by 11 circle, (62, 10) passes and (63, 0)
                           ' fails.
                           Assert.All(beads, Sub(b) Assert.True(New Rectangle(Point.Empty, grid.Value).Contains(b.Column, b.Row), grid.Key))
                           ' Rows stay under 100 (at most 28), so column * 100 + row is unique per
                           ' cell, e.g. (3, 2) gives 302; equal counts mean no two dimples share a
                           ' pixel.
                           Assert.Equal(beads.Count, beads.Select(Function(b) b.Column * 100 + b.Row).Distinct().Count())
                           Assert.All(beads, Sub(b) Assert.Equal(Color.Transparent, b.BeadColor))
                           ' Only trays with a rim hand its presses to the ear.
                           Assert.Equal(Not grid.Key.EndsWith("plate"), TrayOf(main).IsOnRim(New Point(177, 6)))
                       Next
                       ' The loop leaves the last shape listed, the circle, on the tray; 11
                       ' distinct rows means its dimples reach every row of its 11-row grid.
                       Assert.Equal(11, main.TrayGrid.Dimples.Cast(Of Bead)().Select(Function(b) b.Row).Distinct().Count())
                   End Sub)
    End Sub

    <Fact>
    Public Sub APaletteColourPaintsOnLeftClickAndRightClickEmpties()
        ' Swatch 5 spans x 184 to 212 and y 15 to 43, so (198, 29) is its centre.
        RunProgram(Sub(main)
                       ' Red is the sixth swatch of the first row.
                       ClickAt(Field(Of PaletteControl)(main, "ColorPalette"), New Point(5 * 36 + 18, 29))
                       ' The palette writes My.Forms.MainForm.PenColor, so this holds only when
                       ' that default instance is the running window.
                       Assert.Equal(Color.Red, main.PenColor)
                       Dim bead As Bead = BeadAt(main, 10, 10)
                       ' Bounds are unturned coordinates; clicking their centre works because the
                       ' fresh tray has not been turned.
                       ClickAt(main.TrayGrid, Centre(bead))
                       Assert.True(PumpUntil(Function() bead.BeadColor = Color.Red))
                       Assert.True(TrayOf(main).IsDirty)
                       ' Button 3 is the right button under xdotool.
                       ClickAt(main.TrayGrid, Centre(bead), 3)
                       Assert.True(PumpUntil(Function() bead.BeadColor = Color.Transparent))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DraggingPaintsEveryDimpleItPasses()
        RunProgram(Sub(main)
                       main.PenColor = Color.Blue
                       ' Six dimples side by side on row 12, columns 4 to 9.
                       Dim row As List(Of Bead) = Enumerable.Range(4, 6).Select(Function(c) BeadAt(main, c, 12)).ToList()
                       Dim path As String = String.Join(" ", row.Select(Function(b) main.TrayGrid.PointToScreen(Centre(b))).Select(Function(p) "mousemove " & p.X & " " & p.Y & " sleep 0.3"))
                       ' The part of path before its first " sleep" moves to column 4 alone, so
                       ' the press lands there and each later move is a drag across the row.
                       Xdotool(path.Substring(0, path.IndexOf(" sleep")) & " sleep 0.3 mousedown 1 sleep 0.3 " & path & " mouseup 1")
                       Assert.True(PumpUntil(Function() row.All(Function(b) b.BeadColor = Color.Blue)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ArrowButtonsTurnTheTrayAQuarterEachWayAndTheRimTurnsItFreely()
        RunProgram(Sub(main)
                       Dim tray As TrayControl = TrayOf(main)
                       Dim corner As Bead = BeadAt(main, 0, 0)
                       ' (16, 23) lies inside the button.
                       ClickAt(Field(Of PictureButton)(main, "btnRotateRight"), New Point(16, 23))
                       Assert.Equal(90.0, tray.TrayAngle)
                       ' Turned clockwise about the tray's centre, the top-left dimple lies top-right.
                       Dim turned As RectangleF = corner.HitPath.GetBounds()
                       ' HitPath is in control coordinates and turns with the tray, while Bounds
                       ' does not, so the turned position is read from HitPath.
                       Assert.True(turned.X > 177 AndAlso turned.Y < 177)
                       ClickAt(Field(Of PictureButton)(main, "btnRotateLeft"), New Point(16, 23))
                       ClickAt(Field(Of PictureButton)(main, "btnRotateLeft"), New Point(16, 23))
                       ' 90 - 90 - 90 = -90: each left press takes off 90 and the angle is not
                       ' wrapped into 0 to 360.
                       Assert.Equal(-90.0, tray.TrayAngle)
                       ' (177, 6) is the rim point that IsOnRim accepts for trays with a rim.
                       Dim rim As Point = tray.PointToScreen(New Point(177, 6))
                       ' Pressing on the rim and dragging right and down from there moves
                       ' clockwise round the centre.
                       Xdotool("mousemove " & rim.X & " " & rim.Y & " sleep 0.3 mousedown 1 sleep 0.3 mousemove " & rim.X + 40 & " " & rim.Y + 10 & " sleep 0.3 mousemove " & rim.X + 80 & " " & rim.Y + 25 & " sleep 0.3 mouseup 1")
                       ' Any angle above -90 shows a free turn rather than a quarter step.
                       Assert.True(PumpUntil(Function() tray.TrayAngle > -90.0))
                       ' A press on the rim turns the tray without painting the dimple it covers.
                       Assert.Equal(Color.Transparent, corner.BeadColor)
                   End Sub)
    End Sub
End Class
