' Builds a one-page printout of two bead trays in millimetre units, and uses one PrintDocument for
' both the on-screen preview and the real print. The PrintPage handler draws the logo and caption,
' then the top and bottom tray panels in turn. Each tray gets an outline and its coloured beads.
' Triangle and square shapes place beads on a row/column grid. The circle shape places them on
' concentric rings, reading each row's bead count and start offset from an embedded XML layout.
' PrintWithDialog sends the document to the chosen printer, and RefreshPreview redraws the preview
' after a tray changes.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml

Partial Public Class PrintLayoutForm
    Inherits Form

    Private rmCommon As New System.Resources.ResourceManager("PrileVan.resCommon", Me.GetType().Assembly) '画像リソース
    ''' <summary>
    ''' The logo bitmap is loaded once, when the form is created, and every printed page reuses it.
    ''' </summary>
    Private imgLogo As New Bitmap(CType(rmCommon.GetObject("wbd-line-logo"), Image)) 'ロゴ
    ''' <summary>
    ''' One document serves both the preview control and PrintWithDialog, so both run the same
    ''' PrintPage code.
    ''' </summary>
    Private pdShortCut As New PrintDocument() '印刷ドキュメント

    ''' <summary>
    ''' Pen widths are in millimetres because PrintPage sets the page unit to millimetres, so 0.2F
    ''' gives a 0.2 mm line.
    ''' </summary>
    Private penMain As New Pen(Color.Black, 0.2F)
    Private penSub As New Pen(Color.LightGray, 0.2F)
    Private penElParts As New Pen(Color.Black, 0.2F)
    ''' <summary>
    ''' PrintHoleDrill overwrites this on every call, so the value depends on the shape of the tray
    ''' drawn last.
    ''' </summary>
    Private dblFirstRowPosY As Single = 1
    ''' <summary>
    ''' Bead diameter in millimetres; it also sets the grid pitch, the ring spacing and the pin
    ''' offsets.
    ''' </summary>
    Private dblBdSize As Single = 5
    Private fntTitle As Font
    Private brsTitle As SolidBrush
    Private dlgConfig As MainForm

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Must run after InitializeComponent, because it uses the designer-created panels and
        ' preview control.
        InitializePrintFunc()

    End Sub

    Private Sub InitializePrintFunc()

        ' The handler is attached once here; attaching it again would draw each page twice.
        AddHandler Me.pdShortCut.PrintPage, AddressOf Me.pdShortCut_PrintPage
        Me.ppvcPrint.Document = Me.pdShortCut

        ptsTop.Text = "上のトレイ"
        ptsBottom.Text = "下のトレイ"
        btnPrint.Text = "印刷"

        ' The preview bounds are page coordinates in millimetres: each tray is a 107 mm square at
        ' x 51, with the top tray at y 45 and the bottom tray at y 165.
        Me.ptsTop.Canvas = New DimpleCanvas
        Me.ptsBottom.Canvas = New DimpleCanvas

        Me.ptsTop.SelectedMode = "design"
        Me.ptsTop.PreviewBounds = New Rectangle(51, 45, 107, 107)
        Me.ptsBottom.PreviewBounds = New Rectangle(51, 165, 107, 107)

    End Sub

    ''' <summary>
    ''' ページの描画処理
    ''' </summary>
    ''' <param name="sender">送信者</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub pdShortCut_PrintPage(ByVal sender As Object, _
                                     ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Every coordinate drawn below is in millimetres from here on.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' ロゴ
        PrintDocumentTitle(e)

        ' The top tray is drawn first and the bottom tray second; a tray with no pattern leaves
        ' its area blank.
        PrintSideView(e, ptsTop)

        PrintSideView(e, ptsBottom)

        ' The whole layout fits on a single page.
        e.HasMorePages = False
    End Sub

    Private Sub PrintDocumentTitle(ByVal e As PrintPageEventArgs)

        ' The logo is placed at (40.5, 10) mm and scaled to 129 × 15.5 mm.
        e.Graphics.DrawImage(Me.imgLogo, 40.5F, 10.0F, 129.0F, 15.5F)

        Using captionFont As New Font("ＭＳ Ｐゴシック", 10.5F) : e.Graphics.DrawString("５mmビーズ用", captionFont, Brushes.Black, 135, 30) : End Using

    End Sub

    Private Sub PrintSideView(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)
        Dim n As Single
        Dim rectRect As RectangleF
        Dim ptMiddle As PointF

        ' A tray without a pattern prints nothing at all, not even its outline.
        If Not ptsTray.HasPattern Then Return

        ' Plate shapes skip the round outline and pin marks. For "square", the outline and pins
        ' shift left by half a bead (2.5 mm) to line up with the grid's negative left margin.
        If Not ptsTray.Canvas.ShapeKey = "triangle-plate" AndAlso _
           Not ptsTray.Canvas.ShapeKey = "square-plate" Then

            n = 0
            If ptsTray.Canvas.ShapeKey = "square" Then n = Me.dblBdSize / 2

            rectRect = ptsTray.PreviewBounds
            e.Graphics.DrawEllipse(Me.penMain, _
                                   rectRect.Left - n, rectRect.Top, _
                                   rectRect.Width, rectRect.Height)

            ' The centre point sets the vertical position of the two pin marks.
            ptMiddle = New PointF(rectRect.Left + rectRect.Width / 2, _
                                  rectRect.Top + rectRect.Height / 2)

            'ピン止め 左
            e.Graphics.FillRectangle(Brushes.Black, rectRect.Left - n, ptMiddle.Y - 1, 2.5F, 2)
            ' The white rectangle covers all of the black one except a 0.2 mm border on the top,
            ' bottom and right. This leaves a thin bracket that opens to the left.
            e.Graphics.FillRectangle(Brushes.White, rectRect.Left - n - 0.2F, ptMiddle.Y - 0.8F, 2.5F, 1.6F)

            'ピン止め 右
            e.Graphics.FillRectangle(Brushes.Black, rectRect.Left - n + rectRect.Width - 2.5F, ptMiddle.Y - 1, 2.5F, 2)
            ' This mirrors the left pin: the 0.2 mm black border stays on the left, so the bracket
            ' opens to the right.
            e.Graphics.FillRectangle(Brushes.White, rectRect.Left - n + rectRect.Width - 2.3F, ptMiddle.Y - 0.8F, 2.5F, 1.6F)

        End If

        ' Shapes not listed here get only the outline drawn above.
        Select Case ptsTray.Canvas.ShapeKey
            Case "triangle", "triangle-plate", "square-plate", "square"
                PrintSmallSideTriangle(e, ptsTray)
                PrintHoleDrill(e, ptsTray)
            Case "circle"
                PrintHalfCircle(e, ptsTray)
            Case "custom"
                PrintLayoutCustom(e, ptsTray)
        End Select
    End Sub

    ''' <summary>
    ''' 11mm角トレイ
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="ptsTray"></param>
    ''' <remarks></remarks>
    Private Sub PrintSmallSideTriangle(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)

        Dim dblLeft, dblRight, dblTop, dblBottom As Single
        Dim rectArea As RectangleF = ptsTray.PreviewBounds

        ' The frame runs 1.5 mm beyond each side and from 5.8 mm above to 0.5 mm below the area.
        ' For the top tray this gives x 49.5 to 159.5 and y 39.2 to 152.5.
        dblLeft = rectArea.X - 1.5F
        dblRight = rectArea.X + rectArea.Width + 1.5F

        dblTop = rectArea.Y - 5.8F
        dblBottom = rectArea.Y + rectArea.Height + 0.5F

        e.Graphics.DrawLine(Me.penMain, dblLeft, dblTop, dblRight, dblTop) '上辺

        e.Graphics.DrawLine(Me.penMain, dblLeft, dblTop, dblLeft, dblBottom) '左辺

        e.Graphics.DrawLine(Me.penMain, dblLeft, dblBottom, dblRight, dblBottom) '下辺

        e.Graphics.DrawLine(Me.penMain, dblRight, dblTop, dblRight, dblBottom) '右辺

        ' Two 4.5 mm guide circles are drawn in light grey, one near the top-left corner and one
        ' near the bottom-right corner.
        e.Graphics.DrawEllipse(Me.penSub, rectArea.X + 2.9F, rectArea.Y - 0.6F, 4.5F, 4.5F)

        e.Graphics.DrawEllipse(Me.penSub, rectArea.X + rectArea.Width - 7.3F, rectArea.Y + rectArea.Height - 8.3F, 4.5F, 4.5F)

    End Sub

    Private Sub PrintHoleDrill(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)

        Dim n As Single, dblRowSpacePoints As Single
        Dim dblMarginLeft As Single, dblMarginRight As Single
        Dim el As Bead

        Select Case ptsTray.Canvas.ShapeKey
            Case "triangle"
                ' Even rows shift right by sin 30° × 5 = 2.5 mm and odd rows don't, which gives
                ' the staggered hex packing.
                dblMarginLeft = Math.Sin(Math.PI / 6) * Me.dblBdSize
                dblMarginRight = 0

                ' Rows are sin 60° ≈ 0.866 bead pitches apart, so about 4.33 mm. The first row is
                ' placed at (106 − 23 × 5 × 0.866) / 2 ≈ 3.2 mm, which centres 23 row pitches in
                ' 106 mm.
                dblRowSpacePoints = Math.Sin(Math.PI / 3)
                Me.dblFirstRowPosY = (106 - 23 * Me.dblBdSize * dblRowSpacePoints) / 2

            Case "triangle-plate"
                ' Plate rows stagger between 0 and −2.5 mm. Over 28 rows the first row lands at
                ' about −7.62 − 2.5 ≈ −10.1 mm, above the preview top.
                dblMarginLeft = Math.Sin(Math.PI / 6) * Me.dblBdSize - Me.dblBdSize / 2
                dblMarginRight = -Me.dblBdSize / 2

                dblRowSpacePoints = Math.Sin(Math.PI / 3)
                Me.dblFirstRowPosY = (106 - 28 * Me.dblBdSize * dblRowSpacePoints) / 2 - Me.dblBdSize / 2

            Case "square-plate"
                ' Both row parities use −2.5 mm, so columns line up without stagger. The first row
                ' sits at −2.5 − 1.55 = −4.05 mm.
                dblMarginLeft = -Me.dblBdSize / 2
                dblMarginRight = dblMarginLeft
                dblRowSpacePoints = 1
                Me.dblFirstRowPosY = -Me.dblBdSize / 2 - 1.55F

            Case "square"
                dblMarginLeft = -Me.dblBdSize / 2
                dblMarginRight = dblMarginLeft
                dblRowSpacePoints = 1
                Me.dblFirstRowPosY = 1

            Case Else
                dblMarginLeft = 0
                dblMarginRight = 0
                dblRowSpacePoints = 1

                Me.dblFirstRowPosY = 1

        End Select

        For Each el In ptsTray.Canvas.Dimples
            ' Transparent dimples are empty holes, so they are neither filled nor outlined.
            If el.BeadColor <> Color.Transparent Then

                If el.Row Mod 2 = 0 Then
                    n = dblMarginLeft
                Else
                    n = dblMarginRight
                End If

                Using fill As New System.Drawing.SolidBrush(el.BeadColor)
                    ' x = left + Column × 5 + n + 1, y = top + Row × 5 × spacing + first row. For
                    ' a triangle on the top tray, column 3 of row 0 gives x = 51 + 15 + 2.5 + 1 =
                    ' 69.5 and y ≈ 48.2.
                    e.Graphics.FillEllipse(fill, _
                                           ptsTray.PreviewBounds.Left + (el.Column * Me.dblBdSize) + n + 1, _
                                           ptsTray.PreviewBounds.Top + ((el.Row * Me.dblBdSize) * dblRowSpacePoints) + Me.dblFirstRowPosY, _
                                           Me.dblBdSize, Me.dblBdSize)
                End Using

                ' The outline is drawn after the fill so that it stays visible on top.
                e.Graphics.DrawEllipse(Me.penElParts, _
                                       ptsTray.PreviewBounds.Left + (el.Column * Me.dblBdSize) + n + 1, _
                                       ptsTray.PreviewBounds.Top + ((el.Row * Me.dblBdSize) * dblRowSpacePoints) + Me.dblFirstRowPosY, _
                                       Me.dblBdSize, Me.dblBdSize)

            End If
        Next

    End Sub

    Private Sub PrintHalfCircle(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)

        ' CloseInput makes the Close call below also close the resource stream.
        Dim r As XmlReader = XmlReader.Create(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("PrileVan.xmlLayouts.xml"), New XmlReaderSettings With {.CloseInput = True})

        ' Column 0 holds a row's bead count and column 1 its start offset. Indices run 0 to 11, so
        ' the layout can supply at most twelve rows.
        Dim rowTable(11, 1) As Single
        Dim rowNo As Integer = 0
        Dim matWorld As Drawing2D.Matrix = New Drawing2D.Matrix
        Dim startPos As PointF
        Dim el As Bead

        'ページの真ん中
        startPos = New PointF(ptsTray.PreviewBounds.Left + (ptsTray.PreviewBounds.Width / 2), ptsTray.PreviewBounds.Top + (ptsTray.PreviewBounds.Height / 2))

        With r
            .ReadStartElement("Layouts")

            ' Layout siblings are skipped until one has type="circle". That attribute value ends
            ' the loop.
            Do
                Call .ReadToNextSibling("Layout")
                .MoveToAttribute("type")
            Loop Until .Value = "circle"

            ' These calls step into the circle layout, find its rows element, and then move onto
            ' that element's first child.
            Call .Read()
            Call .ReadToNextSibling("rows")

            Call .Read()

            ' End Doc と End Rows で、この処理を抜ける。
            Do While .ReadToNextSibling("row")

                .MoveToAttribute("start")
                ' The start attribute becomes the row's angular offset. Read then moves to the
                ' row's text, which holds the bead count.
                rowTable(rowNo, 1) = .ReadContentAsFloat
                Call .Read()

                If .NodeType = XmlNodeType.EndElement Then Exit Do ' '</rows>
                ' ReadContentAsLong consumes the text and ReadEndElement consumes </row>, leaving
                ' the reader ready for the next row sibling.
                rowTable(rowNo, 0) = .ReadContentAsLong
                .ReadEndElement()
                rowNo += 1

            Loop

            .Close()
        End With

        ' Each bead is drawn straight above the centre, lifted by Row × 5 mm, and then rotated
        ' into place. Row 0 sits on the centre, and row 2 sits 10 mm out on a ring.
        For Each el In ptsTray.Canvas.Dimples
            If el.BeadColor <> Color.Transparent Then

                ' Angle = 360 × ((Column − 1) + start) / count, so with count 12 and start 0.5,
                ' column 1 sits at 15° and column 3 at 75°. Max(count, 1) keeps a row with a zero
                ' count from dividing by zero.
                matWorld.RotateAt((360 * ((el.Column - 1) + rowTable(el.Row, 1))) / System.Math.Max(rowTable(el.Row, 0), 1), startPos)
                ' The transform is assigned before drawing so that the bead picks up this bead's
                ' rotation.
                e.Graphics.Transform = matWorld
                Using fill As New System.Drawing.SolidBrush(el.BeadColor) : e.Graphics.FillEllipse(fill, startPos.X - Me.dblBdSize / 2, startPos.Y - Me.dblBdSize / 2 - el.Row * Me.dblBdSize, Me.dblBdSize, Me.dblBdSize) : End Using
                e.Graphics.DrawEllipse(Me.penElParts, startPos.X - Me.dblBdSize / 2, startPos.Y - Me.dblBdSize / 2 - el.Row * Me.dblBdSize, Me.dblBdSize, Me.dblBdSize)
                ' The same angle is undone so that the next bead starts from an unrotated matrix;
                ' without this step the angles would add up across beads.
                matWorld.RotateAt(-(360 * ((el.Column - 1) + rowTable(el.Row, 1))) / System.Math.Max(rowTable(el.Row, 0), 1), startPos)

            End If
        Next

        ' matWorld is back to no net rotation here, so the bottom tray is not drawn rotated.
        e.Graphics.Transform = matWorld

    End Sub

    Private Sub PrintLayoutCustom(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)

    End Sub

    Public Sub FormLoaded(ByVal sender As Object, _
                          ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' 印刷ダイアログを表示して印刷する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintWithDialog()

        ' If the dialog is cancelled, nothing is printed.
        If dlgShortCut.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Try
            ' The print goes to the printer and settings chosen in the dialog.
            Me.pdShortCut.PrinterSettings = Me.dlgShortCut.PrinterSettings

            ' Mono's preview leaves its own controller on the document, which prints nothing.
            Me.pdShortCut.PrintController = New StandardPrintController()
            ' Print raises PrintPage, which draws the same layout as the preview.
            Me.pdShortCut.Print()
        Catch ex As Exception
            ' Any failure during printing is caught here and only shown as a message box.
            MessageBox.Show("印刷に失敗しました。", "印刷エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Friend Sub RefreshPreview()
        ' Invalidating the preview makes PrintPage run again, so edits to the trays appear in the
        ' preview.
        Me.ppvcPrint.InvalidatePreview()
    End Sub

    Public Sub OnPrintClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The button click only delegates, so clicking and calling PrintWithDialog directly behave
        ' the same.
        PrintWithDialog()
    End Sub

End Class
