' Lays out and prints a single millimetre-scaled page with a logo and up to three bead tray
' designs taken from the top, middle and bottom TraySettingsPanel controls. The print button and
' print menu both call ShowPrintDialog, which prints pdPrint; the preview control shares that
' document, so both paths run pdPrint_PrintPage, which draws the logo and then calls PrintTray for
' each panel in turn. PrintTray draws a plate outline and beads only for the two triangle shape
' keys and shows a warning for any other. PrintPoints recomputes the shared pointFirstRowPosY
' field for each tray before placing beads.
Imports System.Drawing.Printing
Imports System.Xml
Public Class BeadLayoutPrintForm
    ' リソース
    Private rm As New System.Resources.ResourceManager("PrileVan.resCommon", Me.GetType().Assembly)
    ''' <summary>
    ''' The logo is loaded once from the "logo-print" entry of the resCommon resources and reused
    ''' for every preview and printout.
    ''' </summary>
    Private bmpPrintLogo As New Bitmap(CType(rm.GetObject("logo-print"), Image))

    ' プリントドキュメント
    Private pdPrint As New PrintDocument

    ' ペイントホルダー
    Private pnPointLine As New Pen(Color.Black, 0.2)
    ''' <summary>
    ''' Because the page unit is switched to millimetres while printing, these pen widths mean 0.2
    ''' mm for plate lines and 0.12 mm for bead rims.
    ''' </summary>
    Private pnPointCircle As New Pen(Color.Black, 0.12)

    ' 表示に使うフィールド
    Private pointFirstRowPosY As Single = 1 ' 最初の行を描画する上端からの位置
    ''' <summary>
    ''' Used both as the distance between neighbouring bead positions and as each bead's diameter,
    ''' in millimetres.
    ''' </summary>
    Private pointGridDrawWidth As Single = 3 ' ポイントグリッドに描画する幅
    Private fntPrint As Font
    Private sbPrint As SolidBrush
    Private frmMain As MainForm

    ' コンストラクタ
    Public Sub New()
        InitializeComponent()
        InitControls()
    End Sub

    ' 子コントロールの初期化
    Private Sub InitControls()
        ' The preview control and the real print job both raise PrintPage on this one document, so
        ' the preview shows exactly what will print.
        AddHandler pdPrint.PrintPage, AddressOf pdPrint_PrintPage
        ppvcPrint.Document = pdPrint

        ptsTop.Text = "上のトレイ"
        ptsMiddle.Text = "中のトレイ"
        ptsBottom.Text = "下のトレイ"

        btnPrint.Text = "印刷"

        ptsTop.Canvas = New DimpleCanvas
        ptsMiddle.Canvas = New DimpleCanvas
        ptsBottom.Canvas = New DimpleCanvas

        ptsTop.SelectedMode = "design"

        ' Bounds are in millimetres on the page: the top and bottom trays share x=92 while the
        ' middle one sits at x=2, stepping down 65 mm each time in a zigzag.
        ptsTop.PreviewBounds = New Rectangle(92, 30, 107, 107)
        ptsMiddle.PreviewBounds = New Rectangle(2, 95, 107, 107)
        ptsBottom.PreviewBounds = New Rectangle(92, 160, 107, 107)
    End Sub

    ' 印刷
    Private Sub pdPrint_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Must be set before any drawing, because every coordinate in the helpers below assumes
        ' millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' ロゴプリント
        PrintLogo(e)

        ' トレイプリント
        PrintTray(e, ptsTop)
        PrintTray(e, ptsMiddle)
        PrintTray(e, ptsBottom)

        ' Everything fits on one page, so the job ends after this call.
        e.HasMorePages = False
    End Sub

    ' ロゴプリント
    Private Sub PrintLogo(ByVal e As PrintPageEventArgs)

        '###   ロゴの描画   ###

        ' ロゴ画像の描画
        e.Graphics.DrawImage(bmpPrintLogo, 10, 20, 71, 21)

        ' ロゴ下のテキスト
        Using captionFont As New Font("ＭＳ Ｐゴシック", 10.5) : e.Graphics.DrawString("３mmビーズ用", captionFont, Brushes.Black, 55, 42) : End Using

    End Sub

    ' トレイプリント
    Private Sub PrintTray(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)
        ' A tray without a design is skipped silently, leaving its area of the page blank.
        If Not ptsTray.HasPattern Then Exit Sub

        'プレートの描画
        Dim cTrayName As String = ptsTray.Canvas.ShapeKey
        ' Both triangle shape keys get the same plate and bead calls; PrintPoints tells them apart
        ' by its own offsets.
        If cTrayName = "triangle" Then
            PrintPlate(e, ptsTray)
            PrintPoints(e, ptsTray)
        ElseIf cTrayName = "triangle-plate" Then
            PrintPlate(e, ptsTray)
            PrintPoints(e, ptsTray)
        Else
            ' 「さんかく」以外のレイアウトの場合はエラー
            Dim cLayoutName As String = ""
            Select Case ptsTray.Canvas.ShapeKey
                Case "square"
                    cLayoutName = "しかく"
                Case "circle"
                    cLayoutName = "まる"
                Case "square-plate"
                    cLayoutName = "しかく プレート"
                Case Else
                    cLayoutName = "カスタム"
            End Select

            ' This runs inside the PrintPage handler, so the warning can appear while the preview
            ' is rendered as well as while printing, and the tray's area stays empty.
            MessageBox.Show("3mmビーズ用の印刷では、" & _
                            "「" & cLayoutName & "」レイアウトのデザインを利用できません。" & Environment.NewLine & _
                            "「さんかく」レイアウトのデザインを指定してください。" _
                            , "「" & cLayoutName & "」レイアウトを印刷しようとしました", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ' プレートの描画
    Private Sub PrintPlate(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)
        Dim singlBottom, singlLeft, singlRight, singlTop As Single

        ' 位置に関する数値の格納
        Dim rectD As RectangleF = ptsTray.PreviewBounds
        ' Worked example for the top tray (92, 30, 107, 107): left 104.5, right 186.5, top 25.8
        ' and bottom 134.5, giving an 82 mm wide plate outline.
        singlLeft = rectD.X - 1.5F + 14.0F
        singlRight = rectD.X + rectD.Width + 1.5F - 14.0F
        singlTop = CSng(rectD.Y - 5.8F + 2.3F - 0.7)
        singlBottom = CSng(rectD.Y + rectD.Height + 0.5F - 2.3F - 0.7)

        ' プレートの描画
        e.Graphics.DrawLine(pnPointLine, singlLeft, singlTop, singlRight, singlTop)
        e.Graphics.DrawLine(pnPointLine, singlLeft, singlTop, singlLeft, singlBottom)
        e.Graphics.DrawLine(pnPointLine, singlLeft, singlBottom, singlRight, singlBottom)
        e.Graphics.DrawLine(pnPointLine, singlRight, singlTop, singlRight, singlBottom)

        ' 左上の四角模様の描画
        e.Graphics.DrawLine(pnPointLine, singlLeft, singlTop + 2.0F, singlLeft + 2.6F, singlTop + 2.0F)
        e.Graphics.DrawLine(pnPointLine, singlLeft + 2.6F, singlTop, singlLeft + 2.6F, singlTop + 2.0F)

        '右上の四角模様の描画
        e.Graphics.DrawLine(pnPointLine, singlRight, singlTop + 2.0F, singlRight - 2.6F, singlTop + 2.0F)
        e.Graphics.DrawLine(pnPointLine, singlRight - 2.6F, singlTop, singlRight - 2.6F, singlTop + 2.0F)

        ' 下の四角模様の描画
        e.Graphics.DrawLine(pnPointLine, singlLeft + (singlRight - singlLeft) / 2.0F - 1.3F, singlTop, singlLeft + (singlRight - singlLeft) / 2.0F - 1.3F, singlTop + 2.0F)
        e.Graphics.DrawLine(pnPointLine, singlLeft + (singlRight - singlLeft) / 2.0F + 1.3F, singlTop, singlLeft + (singlRight - singlLeft) / 2.0F + 1.3F, singlTop + 2.0F)
        e.Graphics.DrawLine(pnPointLine, singlLeft + (singlRight - singlLeft) / 2.0F - 1.3F, singlTop + 2.0F, singlLeft + (singlRight - singlLeft) / 2.0F + 1.3F, singlTop + 2.0F)

        ' 中央のマークの描画（★）
        Using starFont As New Font("ＭＳ ゴシック", 14) : e.Graphics.DrawString("★", starFont, Brushes.Orange, singlLeft + (singlRight - singlLeft) / 2.0F - 3.2F, singlTop + 4.0F) : End Using

    End Sub

    ' ビーズをプリントする処理
    Private Sub PrintPoints(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)
        Dim singlDrawPointX, singlDrawPointOffset As Single
        Dim singlStartRowPoint As Single = 13.5 ' 描画を開始するポイントの開始点
        Dim singlDrawY As Single
        Dim ptTray As Bead

        ' 起点の移動
        Select Case ptsTray.Canvas.ShapeKey
            Case "triangle"
                ' Since sin 30° is 0.5, even rows start 13.5 + 7.5 + 1.5 = 22.5 mm in and odd rows
                ' 21 mm in, a half-bead stagger that packs the rows like a honeycomb.
                singlDrawPointX = CSng(Math.Sin(30 / 180 * Math.PI) * pointGridDrawWidth + singlStartRowPoint + pointGridDrawWidth * 2.5F)

                singlStartRowPoint = singlStartRowPoint + pointGridDrawWidth * 2.5F
                ' The row pitch becomes 3 × sin 60°, about 2.6 mm, the vertical spacing of
                ' touching staggered rows.
                singlDrawY = CSng(Math.Sin(60 / 180 * Math.PI))

                ' Centres 23 rows vertically in a 106 mm span: (106 − 59.76) / 2 − 3 ≈ 20.12 mm.
                pointFirstRowPosY = (106.0F - 23.0F * pointGridDrawWidth * singlDrawY) / 2.0F - pointGridDrawWidth
            Case "triangle-plate"
                ' The plate variant shifts half a bead less, so even rows start at 21 mm and odd
                ' rows at 19.5 mm.
                singlDrawPointX = CSng(Math.Sin(30 / 180 * Math.PI) * pointGridDrawWidth + singlStartRowPoint + pointGridDrawWidth * 2.0F)

                singlStartRowPoint = singlStartRowPoint + pointGridDrawWidth * 2.0F
                singlDrawY = CSng(Math.Sin(60 / 180 * Math.PI))

                ' Centres 28 rows: (106 − 72.75) / 2 − 4.5 ≈ 12.13 mm.
                pointFirstRowPosY = (106.0F - 28.0F * pointGridDrawWidth * singlDrawY) / 2.0F - pointGridDrawWidth * 1.5F
            Case Else
                ' Any other shape key gets a plain square grid with no stagger and a 3 mm row
                ' pitch.
                singlDrawPointX = singlStartRowPoint
                singlDrawY = 1
                pointFirstRowPosY = 1
        End Select

        ' ビーズ模様の描画
        For Each ptTray In ptsTray.Canvas.Dimples
            ' Transparent beads count as empty holes and leave no mark.
            If ptTray.BeadColor <> Color.Transparent Then

                'transparentでない場合のみ描画、描画する行の偶数奇数判断
                If (ptTray.Row Mod 2) = 0 Then
                    singlDrawPointOffset = singlDrawPointX
                Else
                    singlDrawPointOffset = singlStartRowPoint
                End If

                ' Example on the top triangle tray: Row 2 and Column 5 give x = 92 + 15 + 22.5 + 1
                ' = 130.5 and y = 30 + 5.20 + 20.12 ≈ 55.32, the top-left corner of a 3 mm circle.
                Using fill As New SolidBrush(ptTray.BeadColor) : e.Graphics.FillEllipse(fill, ptsTray.PreviewBounds.Left + ptTray.Column * pointGridDrawWidth + singlDrawPointOffset + 1.0F, ptsTray.PreviewBounds.Top + ptTray.Row * pointGridDrawWidth * singlDrawY + pointFirstRowPosY, pointGridDrawWidth, pointGridDrawWidth) : End Using
                ' The rim is drawn after the fill so the thin outline stays visible over the
                ' colour.
                e.Graphics.DrawEllipse(pnPointCircle, ptsTray.PreviewBounds.Left + ptTray.Column * pointGridDrawWidth + singlDrawPointOffset + 1.0F, ptsTray.PreviewBounds.Top + ptTray.Row * pointGridDrawWidth * singlDrawY + pointFirstRowPosY, pointGridDrawWidth, pointGridDrawWidth)

            End If
        Next ptTray
    End Sub

    ''' <summary>
    ''' ビーズを円形でプリントする処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="ptsTray"></param>
    ''' <remarks></remarks>
    Private Sub PrintPointsCircle(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)
        Dim singCircleInTray As Single
        Dim fCircleLayouts(,) As Single
        Dim lCircleLayoutTotalRowCount As Integer

        ' データを描画するための変数群
        Dim ptCircle As Bead
        Dim points As PointF
        Dim matrix As Drawing2D.Matrix

        ' 円形描画用の設定ファイル読み込み
        Dim xmlCircleLayout As XmlReader
        ' Reads the embedded xmlLayouts.xml resource; CloseInput makes the later Close also close
        ' the resource stream.
        xmlCircleLayout = XmlReader.Create(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("PrileVan.xmlLayouts.xml"), New XmlReaderSettings With {.CloseInput = True})

        ' Column 0 holds a row's bead count and column 1 its starting offset; the array holds
        ' twelve rows, indices 0 to 11.
        ReDim fCircleLayouts(11, 1)
        lCircleLayoutTotalRowCount = 0
        matrix = New Drawing2D.Matrix

        ' 円形描画の起点を求める
        singCircleInTray = ptsTray.PreviewBounds.Left + ptsTray.PreviewBounds.Width / 2.0F
        points = New PointF(singCircleInTray, ptsTray.PreviewBounds.Top + ptsTray.PreviewBounds.Height / 2.0F)

        With xmlCircleLayout
            ' Layoutsタグまで移動
            .ReadStartElement("Layouts")

            ' circleのLayoutタグまで移動
            Do
                ' Steps through sibling Layout elements until one has the type "circle".
                .ReadToNextSibling("Layout")
                .MoveToAttribute("type")
            Loop Until (.Value = "circle")

            ' rowsタグまで移動
            .Read()
            .ReadToNextSibling("rows")

            ' layoutの設定情報を読み込む
            .Read()
            ' For each row element, the start attribute goes into column 1 and the element text
            ' into column 0; a row with no text stops the reading.
            Do While (.ReadToNextSibling("row"))
                .MoveToAttribute("start")
                fCircleLayouts(lCircleLayoutTotalRowCount, 1) = .ReadContentAsFloat
                .Read()

                If .NodeType = XmlNodeType.EndElement Then
                    Exit Do
                End If

                fCircleLayouts(lCircleLayoutTotalRowCount, 0) = .ReadContentAsLong
                .ReadEndElement()

                ' 行を1つ読み込む
                lCircleLayoutTotalRowCount += 1
            Loop
            .Close()
        End With

        For Each ptCircle In ptsTray.Canvas.Dimples
            If ptCircle.BeadColor <> Color.Transparent Then
                ' 座標を移動
                matrix.RotateAt(360.0F * (ptCircle.Column - 1 + fCircleLayouts(ptCircle.Row, 1)) / Math.Max(fCircleLayouts(ptCircle.Row, 0), 1.0F), points)
                e.Graphics.Transform = matrix

                ' 点の描画
                Using fill As New SolidBrush(ptCircle.BeadColor) : e.Graphics.FillEllipse(fill, points.X - pointGridDrawWidth / 2.0F, points.Y - pointGridDrawWidth / 2.0F - ptCircle.Row * pointGridDrawWidth, pointGridDrawWidth, pointGridDrawWidth) : End Using
                e.Graphics.DrawEllipse(pnPointCircle, points.X - pointGridDrawWidth / 2.0F, points.Y - pointGridDrawWidth / 2.0F - ptCircle.Row * pointGridDrawWidth, pointGridDrawWidth, pointGridDrawWidth)

                ' 座標を移動
                matrix.RotateAt(-(360.0F * (ptCircle.Column - 1 + fCircleLayouts(ptCircle.Row, 1))) / Math.Max(fCircleLayouts(ptCircle.Row, 0), 1.0F), points)
            End If
        Next ptCircle

        ' Every rotation has been paired with its reverse, so this leaves the Graphics unrotated
        ' apart from floating-point rounding.
        e.Graphics.Transform = matrix
    End Sub

    ''' <summary>
    ''' ビーズを四角形でプリントする処理
    ''' </summary>
    ''' <param name="e">描画対象</param>
    ''' <param name="ptsTray">描画元</param>
    ''' <remarks></remarks>
    Private Sub PrintPointsRectangle(ByVal e As PrintPageEventArgs, ByVal ptsTray As TraySettingsPanel)

    End Sub

    Public Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ' 印刷時の左下のボタン処理
    Public Sub OnPrintClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowPrintDialog()
    End Sub

    ''' <summary>
    ''' プリンタ選択ダイアログを表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowPrintDialog()
        'OKが選択された場合印刷する
        If pdialogPrint.ShowDialog = Windows.Forms.DialogResult.OK Then

            Try
                ' Copies the printer and options the user chose, so the job goes to that printer.
                pdPrint.PrinterSettings = pdialogPrint.PrinterSettings
                ' Mono's preview leaves its own controller on the document, which prints nothing.
                pdPrint.PrintController = New StandardPrintController()
                pdPrint.Print()
            Catch ex As Exception
                ' Any exception during printing is reported only with this generic message.
                MessageBox.Show("印刷に失敗しました。", "印刷エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    Friend Sub RefreshPreview()
        ' Makes the preview run PrintPage again so it picks up changes made in the tray panels.
        ppvcPrint.InvalidatePreview()

    End Sub

    ' 印刷メニューの処理
    Public Sub OnPrintMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The menu and the button share the same dialog and print path.
        ShowPrintDialog()
    End Sub

End Class
