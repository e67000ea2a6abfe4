' Main window of a bead-tray designer. It cuts the borderless window into a rounded shape, paints
' its own frame, and sends button and menu clicks to shared actions: new, open, save, save as,
' print, gallery, rotate and exit. A document is a resource file with three entries: the tray type
' string, the tray angle, and a bitmap whose pixel at each bead's column and row holds that bead's
' colour. LoadFile reads these entries back and WriteFile writes them. currentFileName and the
' tray's IsDirty flag are the shared state: hasImplicitSave checks IsDirty before any action that
' would replace the tray, and both are reset after a successful new, load or save. OnFormLoad
' creates the background image that OnPaint draws.
Imports System.IO
Imports System.Resources

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Looks up resources under the given base name in this form's assembly; here it only supplies
    ''' the window icon.
    ''' </summary>
    Private resCommon As New ResourceManager("WalterbeadsDesigner.resCommon", Me.GetType().Assembly)
    Private canvas As DimpleCanvas

#Region "コンストラクタその他初期化処理"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, because it sets properties on controls that
        ' InitializeComponent creates.
        SetOriginalComponent()
    End Sub

    '初期化処理等
    Private Sub SetOriginalComponent()
        Icon = CType(resCommon.GetObject("main-icon"), System.Drawing.Icon)
        ' The tray control is made square: 21 tray margins plus 60 pixels on each side, e.g. a
        ' margin of 20 gives 480 x 480.
        trayCurrent.Size = New Size(CInt(trayCurrent.TrayMargin * 21.0F + 60.0F), CInt(trayCurrent.TrayMargin * 21.0F + 60.0F))

        ' Captions are set in code; the ones joined with Environment.NewLine wrap onto two lines
        ' inside their buttons.
        btnNewTray.Text = "新規"
        btnFileOpen.Text = "開く"
        btnGallery.Text = "インターネット" & Environment.NewLine & "ギャラリー"
        btnFileSave.Text = "上書き保存"
        btnFileSaveas.Text = "名前をつけて" & Environment.NewLine & "保存"
        btnPrint.Text = "印刷" & Environment.NewLine & "(5mmビーズ)"
        btnPrint3mm.Text = "印刷" & Environment.NewLine & "(3mmビーズ)"

        btnExit.Text = "終了"
    End Sub
#End Region

#Region "プロパティ"
    'ペンの色
    Dim cPenColor As System.Drawing.Color = Color.White
    ''' <summary>
    ''' Plain wrapper over cPenColor, which starts white; this form never reads it itself, and
    ''' Friend access lets other code in the assembly get and set it.
    ''' </summary>
    Friend Property PenColor() As System.Drawing.Color
        Get
            Return cPenColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            cPenColor = Value
        End Set
    End Property

    '現在のトレイのグリッドへの参照
    Friend ReadOnly Property TrayGrid() As DimpleCanvas
        Get
            ' Returns the canvas held by the current tray control, whose Dimples LoadFile and
            ' WriteFile walk bead by bead.
            Return trayCurrent._dimpleCanvas
        End Get
    End Property
#End Region

#Region "共通ボタン系のイベントハンドラ"
    '新規作成
    Public Sub OnNewTrayClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Only a left click acts; other mouse buttons are ignored, and the same guard sits on most
        ' of the mouse handlers below.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        NewDocument()
    End Sub
    Public Sub NewDocument()
        ' Stops before the tray dialog if the user cancels the save prompt or the save fails, so
        ' unsaved work is not replaced.
        If hasImplicitSave() = False Then Exit Sub

        Dim dlgNew As New TraySelectForm
        Dim rtn As DialogResult = dlgNew.ShowDialog
        ' Any result other than OK leaves the current tray, file name and dirty flag untouched.
        If rtn = Windows.Forms.DialogResult.OK Then
            Dim trayType As String = dlgNew.SelectedShape
            trayCurrent.InitWithTrayType(trayType)
            currentFileName = "" '新規作成なのでファイルとは関係なくなる
            dlgOpenFile.FileName = "" '前のファイル名が残らないようにする
            dlgSaveFile.FileName = "" '前のファイル名が残らないようにする
            ' A fresh tray counts as unchanged, so closing or opening right away asks nothing.
            trayCurrent.IsDirty = False
        End If
        dlgNew.Dispose()
    End Sub

    Public Sub ShowTraySize(ByVal sender As Object, ByVal e As EventArgs)
        ' Shows the tray control's pixel width and height, e.g. "480,480" for the size set at
        ' startup.
        MessageBox.Show(trayCurrent.Width & "," & trayCurrent.Height)
    End Sub

    '開く
    Public Sub OnOpenFileClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        OpenFile()
    End Sub
    Public Sub OpenFile()
        ' The file is chosen before the unsaved-changes prompt; cancelling that prompt drops the
        ' chosen file without loading it.
        If dlgOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If hasImplicitSave() Then LoadFile()
        End If
    End Sub
    ''' <summary>
    ''' Reads whatever file name dlgOpenFile holds, so callers set it first (OpenFile by the dialog,
    ''' OnFormLoad from the command line). Entries may come in any order and unknown keys are
    ''' skipped; a file without TrayType or angle keeps "square" and 0.
    ''' </summary>
    Public Sub LoadFile()
        'ファイルから読み込み、成功すればトレイに適用する。
        Dim trayType As String = "square" '旧形式ファイルが読み込まれた際の初期値として使う
        Dim beadAngle As Single = 0.0 '角度の更新用
        Dim beadMap As Bitmap = Nothing
        Dim fs As IO.Stream = Nothing
        Try
            fs = dlgOpenFile.OpenFile 'ファイルオープン
            ' Opening the stream as resources is outside the inner Try, so errors here reach only
            ' the outer handlers.
            Dim rr As New ResourceReader(fs) 'ファイルをリソース形式として読み込む
            Try
                With rr.GetEnumerator 'キーの数だけループがまわる
                    Do While .MoveNext ' あればTrue
                        Dim key As String = .Key.ToString
                        Dim resType As String = Nothing
                        Dim resData As Byte() = Nothing
                        Select Case key
                            Case "TrayType"
                                rr.GetResourceData(key, resType, resData)
                                ' The stored type is checked before .Value is read, so .Value is
                                ' only evaluated for built-in scalar entries; other types throw
                                ' and land in the inner Catch.
                                If Not IsPrimitiveResource(resType) Then Throw New BadImageFormatException()
                                trayType = CStr(.Value)
                            Case "angle"
                                rr.GetResourceData(key, resType, resData)
                                If Not IsPrimitiveResource(resType) Then Throw New BadImageFormatException()
                                beadAngle = CSng(.Value)
                            Case "beads"
                                rr.GetResourceData(key, resType, resData)
                                ' The bitmap entry is never read through .Value; its raw bytes go
                                ' to ReadBeadMap, which takes the embedded image out directly.
                                beadMap = ReadBeadMap(resData)
                        End Select
                    Loop
                End With
                ' Reader and stream are closed as soon as reading ends; the Finally closes them
                ' again, each call wrapped in its own Try.
                rr.Close() : fs.Close()

                ' The tray is rebuilt for the saved type first, so its Dimples match the saved
                ' layout before any colours are copied.
                Me.trayCurrent.InitWithTrayType(trayType)

                With beadMap.GetBounds(GraphicsUnit.Pixel)
                    For Each p As Bead In Me.trayCurrent._dimpleCanvas.Dimples
                        ' Each bead takes the pixel at its Column, Row, the same mapping WriteFile
                        ' uses; a bitmap smaller than the grid makes GetPixel throw into the inner
                        ' Catch.
                        p.BeadColor = beadMap.GetPixel(p.Column, p.Row)
                    Next
                End With

                Me.trayCurrent.TrayAngle = beadAngle

                ' Reached only when everything above succeeded, so a failed load keeps the
                ' previous file name; later plain saves overwrite this file, and Save As starts
                ' from its name.
                currentFileName = dlgOpenFile.FileName
                dlgSaveFile.FileName = currentFileName
                trayCurrent.IsDirty = False
            Catch ex As Exception
                MessageBox.Show("ファイルの読込みに失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' After a failure the tray is re-initialised for the last type read, or "square"
                ' if none was read; IsDirty is not touched.
                Me.trayCurrent.InitWithTrayType(trayType)
            Finally
                ' beadMap is Nothing when no beads entry was read; each cleanup has its own Try so
                ' one failure does not skip the rest.
                Try : beadMap.Dispose() : Catch : End Try
                Try : rr.Close() : Catch : End Try
                Try : fs.Close() : Catch : End Try
            End Try
        Catch ex As Exception When (TypeOf ex Is BadImageFormatException OrElse TypeOf ex Is ArgumentException)
            MessageBox.Show("ウォータービーズデザイナーで読み込める形式のファイルではありません。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Try : fs.Close() : Catch : End Try
        Catch ex As IO.IOException
            ' Opening errors such as a missing or locked file show the system's own message.
            MessageBox.Show(ex.Message, "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    'リソースの型が組み込みの基本型(ResourceTypeCode.*)であればTrue
    Private Shared Function IsPrimitiveResource(ByVal resType As String) As Boolean
        ' Built-in types are reported with names such as "ResourceTypeCode.String" or
        ' "ResourceTypeCode.Single", while serialized objects carry a type name instead; an
        ' ordinal comparison keeps culture out of the test.
        Return resType IsNot Nothing AndAlso resType.StartsWith("ResourceTypeCode.", StringComparison.Ordinal)
    End Function

    '保存されたビットマップのデータからPNG部分を取り出して画像にする
    Private Shared Function ReadBeadMap(ByVal data As Byte()) As Bitmap
        ' Scans the entry bytes for the eight bytes in sig. A match at offset i counts only if
        ' byte i-10 is 15, byte i-1 is 2, and the Int32 read at i-5 gives a length that fits. The
        ' first accepted match is decoded into a new Bitmap.
        Dim sig As Byte() = {&H89, &H50, &H4E, &H47, &HD, &HA, &H1A, &HA}
        If data Is Nothing Then Throw New BadImageFormatException()
        ' Starting at 10 keeps the checks at i-10, i-5 and i-1 inside the array, and the end
        ' leaves room for a whole signature; data shorter than 18 bytes skips the loop and throws.
        For i As Integer = 10 To data.Length - sig.Length
            If data(i - 10) <> 15 OrElse data(i - 1) <> 2 Then Continue For
            Dim match As Boolean = True
            For j As Integer = 0 To sig.Length - 1
                If data(i + j) <> sig(j) Then match = False : Exit For
            Next
            If Not match Then Continue For
            Dim length As Integer = BitConverter.ToInt32(data, i - 5)
            ' Rejects lengths shorter than the signature or running past the end, e.g. with 500
            ' bytes and i = 40 the length must be 8 to 460.
            If length < sig.Length OrElse length > data.Length - i Then Continue For
            Using ms As New MemoryStream(data, i, length)
                Using img As Image = Image.FromStream(ms)
                    ' New Bitmap copies the decoded image so it no longer needs the stream the
                    ' Using blocks close on return; bytes that fail to decode throw from
                    ' Image.FromStream instead of moving on to the next candidate.
                    Return New Bitmap(img)
                End Using
            End Using
        Next
        ' Reached when no candidate passed the checks, which LoadFile treats as an unreadable
        ' file.
        Throw New BadImageFormatException()
    End Function

    '上書き保存
    Public Sub OnSaveFileClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        SaveFile()
    End Sub
    '名前をつけて保存
    Public Sub OnSaveAsFileClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        SaveAsFile()
    End Sub
    ''' <summary>
    ''' WriteFile's result is dropped here; it has already shown the user any error.
    ''' </summary>
    Public Sub SaveAsFile()
        If dlgSaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            WriteFile(dlgSaveFile.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the file was actually written; hasImplicitSave relies on this to
    ''' decide whether the tray may be discarded.
    ''' </summary>
    Public Function SaveFile() As Boolean
        'dlgSaveFile.ShowDialogを経由せずに上書き保存。
        'パス名未定(新規作成直後)ならShowDialogを経由して別名保存を行う

        If currentFileName.Length = 0 Then
            ' AndAlso keeps WriteFile from running when the dialog is cancelled, which then
            ' returns False.
            Return dlgSaveFile.ShowDialog = Windows.Forms.DialogResult.OK AndAlso WriteFile(dlgSaveFile.FileName)
        Else
            Return WriteFile(currentFileName)
        End If
    End Function
    ''' <summary>
    ''' Builds a bitmap with one pixel per bead and writes it, with the tray type and angle, as
    ''' resource entries. It returns True only after Generate succeeds, and only then takes path as
    ''' the current file and clears IsDirty.
    ''' </summary>
    Public Function WriteFile(ByVal path As String) As Boolean
        Dim rtn As Boolean = False
        Dim imW As Integer, imH As Integer
        Dim map As Bitmap = Nothing
        Try

            ' Bitmap size per tray type must cover every Column and Row that type's beads use,
            ' e.g. 22 x 28 for "triangle-plate"; any other type leaves both at 0, the Bitmap
            ' constructor throws, and the outer Catch reports it.
            Select Case Me.trayCurrent.TrayType
                Case "square"
                    imW = 21
                    imH = 21
                Case "square-plate"
                    imW = 22
                    imH = 22
                Case "triangle"
                    imW = 21
                    imH = 23
                Case "triangle-plate"
                    imW = 22
                    imH = 28
                Case "circle"
                    imW = 63
                    imH = 11
            End Select

            ' Each channel and alpha keep their full 8 bits, so a colour comes back as it was saved.
            map = New Bitmap(imW, imH, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            For Each p As Bead In Me.trayCurrent._dimpleCanvas.Dimples
                ' Every bead's Column, Row must lie inside imW x imH for its tray type, e.g. 0..62 by
                ' 0..10 for "circle". Otherwise SetPixel throws.
                map.SetPixel(p.Column, p.Row, p.BeadColor)
            Next

            ' FileMode.Create replaces any existing file; failing to open it (in use, no
            ' permission) raises IOException, which the outer handler reports with its own
            ' message.
            Dim fs As New IO.FileStream(path, FileMode.Create, FileAccess.Write)
            Dim rw As New ResourceWriter(fs)
            Try
                ' TrayType and angle go in as built-in types so that LoadFile's
                ' IsPrimitiveResource check accepts them; the bitmap goes in as an object that
                ' LoadFile reads from its raw bytes.
                rw.AddResource("TrayType", Me.trayCurrent.TrayType)
                rw.AddResource("beads", map)
                rw.AddResource("angle", Me.trayCurrent.TrayAngle)
                ' The resources reach the file only here; a failure (disk full) goes to the Catch.
                rw.Generate()
                currentFileName = path '確実に成功した時になって初めて変数を書き換える。
                Me.trayCurrent.IsDirty = False
                rtn = True
            Catch ex As Exception
                MessageBox.Show("ファイルの保存に失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' After a failed Generate, Close tries it again and fails before it closes the file,
                ' which is then closed on its own, dropping what could not be written.
                Try : rw.Close() : Catch : End Try
                Try : fs.Close() : Catch : End Try
            End Try
        Catch ex As IO.IOException
            MessageBox.Show("このファイルは他のアプリケーションによって使用中か、ファイルへのアクセス権限が制限されているため保存できませんでした。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show("ファイルの保存に失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' map is Nothing if the failure came before it was created, hence the wrapped Dispose.
            Try : map.Dispose() : Catch : End Try
        End Try
        Return rtn
    End Function
#End Region

#Region "FormBorderStyle=None対応"
    ''' <summary>
    ''' Prepainted frame image, created in OnFormLoad at the client size and drawn whole by OnPaint.
    ''' </summary>
    Dim imgBackGround As Bitmap = Nothing '背景保存用
    ''' <summary>
    ''' Graphics bound to imgBackGround; all frame drawing in OnFormLoad goes through it.
    ''' </summary>
    Dim g As Graphics
    ''' <summary>
    ''' Outline from which the window's Region is cut.
    ''' </summary>
    Dim maskpath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath

    ''' <summary>
    ''' Shows the startup dialog first; on Cancel it disposes the form, asks the application to
    ''' exit, and skips all the setup below.
    ''' </summary>
    Public Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As New LicenseForm
        If f.ShowDialog() = DialogResult.Cancel Then
            f.Dispose()
            Me.Dispose()
            Windows.Forms.Application.Exit()
            Exit Sub
        Else
            f.Dispose()
        End If

        ' Sized once to the client area at load; every coordinate below uses the same w and h.
        Me.imgBackGround = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        g = Graphics.FromImage(imgBackGround)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim aColor As Color = ColorTranslator.FromHtml("#73CBD6")
        Dim drawpen As New Pen(aColor, 2)
        Dim drawpen2 As New Pen(aColor, 3)

        'ControlBox=False,FormBorderStyle=Noneになっている
        'FormBorderStyle=Noneは影が出なくなるので、自前でおこなうものとする
        Const SHADOW_SIZE As Integer = 21 '影の大きさ。このマージンを考慮してコントロールを配置 

        Dim w As Integer = Me.ClientSize.Width
        Dim h As Integer = Me.ClientSize.Height

        ' Winding fill joins the four corner circles and two overlapping rectangles into a
        ' rectangle with rounded corners; e.g. for a 600 x 400 client the rectangles are 600 x 358
        ' from y = 21 and 558 x 400 from x = 21.
        With maskpath
            .FillMode = Drawing2D.FillMode.Winding
            .AddEllipse(-1, -1, SHADOW_SIZE * 2 + 1, SHADOW_SIZE * 2 + 1)
            .AddEllipse(w - (SHADOW_SIZE * 2 + 1), -1, SHADOW_SIZE * 2 + 1, SHADOW_SIZE * 2 + 1)
            .AddEllipse(-1, h - (SHADOW_SIZE * 2 + 1), SHADOW_SIZE * 2 + 1, SHADOW_SIZE * 2 + 1)
            .AddEllipse(w - (SHADOW_SIZE * 2 + 1), h - (SHADOW_SIZE * 2 + 1), SHADOW_SIZE * 2 + 1, SHADOW_SIZE * 2 + 1)
            .AddRectangle(New Rectangle(0, SHADOW_SIZE, w, h - (SHADOW_SIZE * 2)))
            .AddRectangle(New Rectangle(SHADOW_SIZE, 0, w - (SHADOW_SIZE * 2), h))
        End With
        ' Outside this region the form neither paints nor takes clicks, so the window appears in
        ' the rounded shape.
        Me.Region = New Region(maskpath)

        ' The outer 3 px border runs 1 px inside the edge. The inner 2 px border runs 5 px further
        ' in, and the arcs of 40 and 30 match these two insets.
        g.DrawLine(drawpen2, SHADOW_SIZE - 1, 1, w - (SHADOW_SIZE - 1), 1)
        g.DrawLine(drawpen2, 1, SHADOW_SIZE - 1, 1, h - (SHADOW_SIZE - 1))
        g.DrawLine(drawpen2, SHADOW_SIZE - 1, h - 2, w - (SHADOW_SIZE - 1), h - 2)
        g.DrawLine(drawpen2, w - 2, SHADOW_SIZE - 1, w - 2, h - (SHADOW_SIZE - 1))

        ' Each corner is a quarter arc; start angles 180, 270, 90 and 0 pick top-left, top-right,
        ' bottom-left and bottom-right.
        g.DrawArc(drawpen2, 1, 1, 40, 40, 180, 90)
        g.DrawArc(drawpen2, w - (SHADOW_SIZE * 2), 1, 40, 40, 270, 90)
        g.DrawArc(drawpen2, 1, h - (SHADOW_SIZE * 2), 40, 40, 90, 90)
        g.DrawArc(drawpen2, w - (SHADOW_SIZE * 2), h - (SHADOW_SIZE * 2), 40, 40, 0, 90)

        g.DrawLine(drawpen, SHADOW_SIZE - 1, 6, w - (SHADOW_SIZE - 1), 6)
        g.DrawLine(drawpen, 6, SHADOW_SIZE - 1, 6, h - (SHADOW_SIZE - 1))
        g.DrawLine(drawpen, SHADOW_SIZE - 1, h - 2 - 5, w - (SHADOW_SIZE - 1), h - 2 - 5)
        g.DrawLine(drawpen, w - 2 - 5, SHADOW_SIZE - 1, w - 2 - 5, h - (SHADOW_SIZE - 1))

        g.DrawArc(drawpen, 6, 6, 30, 30, 180, 90)
        g.DrawArc(drawpen, w - (SHADOW_SIZE * 2) + 5, 6, 30, 30, 270, 90)
        g.DrawArc(drawpen, 6, h - (SHADOW_SIZE * 2) + 5, 30, 30, 90, 90)
        g.DrawArc(drawpen, w - (SHADOW_SIZE * 2) + 5, h - (SHADOW_SIZE * 2) + 5, 30, 30, 0, 90)

        Dim sbrush As New SolidBrush(aColor)

        ' Two quarter pies and a rectangle make a solid strip from y 9 to 19 along the top, with
        ' rounded ends.
        g.FillPie(sbrush, 9, 9, 20, 20, 180, 90)
        g.FillPie(sbrush, w - 30, 9, 20, 20, 270, 90)
        g.FillRectangle(sbrush, New Rectangle(18, 9, w - 37, 10))

        ' The brush's gradient spans y 18 to 48, from the border colour to transparent, so the
        ' 29-pixel band under the strip fades downward.
        Dim lbrush As New Drawing2D.LinearGradientBrush(New Rectangle(0, 18, 1, 30), aColor, Color.Transparent, Drawing2D.LinearGradientMode.Vertical)
        g.FillRectangle(lbrush, New Rectangle(9, 18, Me.Width - 19, 29))

        Dim vs As Version = Reflection.Assembly.GetExecutingAssembly.GetName.Version
        ' Only major and minor are shown, e.g. "Ver.2.1" for version 2.1.0.0.
        Me.lblVersion.Text = "Ver." & vs.Major & "." & vs.Minor

        '注意)二回目以降の起動では動作しない
        If My.Application.CommandLineArgs.Count > 0 Then
            ' The first argument is treated as the file to open, through LoadFile and its usual
            ' error messages.
            dlgOpenFile.FileName = My.Application.CommandLineArgs(0)
            LoadFile()
        End If
    End Sub

    ''' <summary>
    ''' MyBase.OnPaint is not called, so Paint event handlers on this form are not raised; the
    ''' prepared image is the whole drawing.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' imgBackGround is only created after the startup dialog is accepted.
        e.Graphics.DrawImage(imgBackGround, 0, 0, imgBackGround.Width, imgBackGround.Height)
    End Sub

#End Region

#Region "印刷"
    Public Sub OnPrint5mmClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Print5mm()
    End Sub
    ''' <summary>
    ''' Requires at least one installed printer before opening the modal layout form, which is
    ''' disposed as soon as it closes.
    ''' </summary>
    Public Sub Print5mm()
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Dim dp As New PrintLayoutForm
            dp.ShowDialog()
            dp.Dispose()
        Else
            '印刷機が存在しない場合
            MessageBox.Show("プリンタがセットアップされていないため、この機能は利用できません。", "プリンタ検索", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as Print5mm, with the other layout form.
    ''' </summary>
    Public Sub Print3mm()
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            Dim dp As New BeadLayoutPrintForm
            dp.ShowDialog()
            dp.Dispose()
        Else
            '印刷機が存在しない場合
            MessageBox.Show("プリンタがセットアップされていないため、この機能は利用できません。", "プリンタ検索", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
#End Region

#Region "終了ボタン処理"
    Public Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' Application.Exit raises FormClosing, where the exit can still be cancelled.
        Windows.Forms.Application.Exit()
    End Sub
    Public Sub OnExit2Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Windows.Forms.Application.Exit()
    End Sub
    Public Sub OnMinimizeClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Base processing runs first so that m.Result holds the system's own hit-test answer before it
    ''' is replaced.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        Const WM_NCHITTEST As Integer = 132
        Const HTCLIENT As Integer = 1
        Const HTCAPTION As Integer = 2

        'WM_NCHITTEST(マウスカーソルの位置)にあるものがHTCLIENT(クライアント領域)なら
        'HTCAPTION(キャプションバー)として扱い、ドラッグでウィンドウを移動できるようにする
        If m.Msg = WM_NCHITTEST And m.Result.ToInt32 = HTCLIENT Then
            ' Only the form's bare surface is affected; child controls answer hit tests for their
            ' own windows and keep their clicks.
            m.Result = New IntPtr(HTCAPTION)
        End If
    End Sub
#End Region

#Region "共通AP部分"
    '変更がない場合、保存に成功した場合、または変更の破棄にユーザが同意した場合にTrue
    Private Function hasImplicitSave() As Boolean
        Dim rtn As Boolean = False
        If Me.trayCurrent.IsDirty Then
            Dim Prompt As DialogResult
            Dim path As String = Me.currentFileName
            ' An untitled tray is named by this placeholder in the prompt.
            If path.Length = 0 Then path = "(無題)"
            Prompt = MessageBox.Show(path & " は更新されています。" & Environment.NewLine & "保存しますか？", "ウォータービーズ デザイナー", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
            Select Case Prompt
                Case Windows.Forms.DialogResult.Yes
                    ' The result of SaveFile is passed on, so a cancelled Save As dialog or a
                    ' failed write also blocks the caller.
                    rtn = SaveFile()
                Case Windows.Forms.DialogResult.No
                    rtn = True
                Case Windows.Forms.DialogResult.Cancel
                    rtn = False
            End Select
        Else
            rtn = True
        End If
        Return rtn
    End Function

    'インターネットギャラリーを開く
    Public Sub OpenGallery()
        ' Process.Start with a web address hands it to the system's default handler.
        System.Diagnostics.Process.Start("http://www.shop.example/gallery/from-wbd.html")
    End Sub

    ' 「保存しますか」でキャンセルされたらフォームの閉鎖を中止 
    Public Overloads Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Cancelling the prompt, or a save that fails, keeps the window open.
        If Not hasImplicitSave() Then e.Cancel = True
    End Sub
#End Region

#Region "起動中の変数"
    '現在アプリケーションが対応している内容のファイルがあればそのファイル名
    'ファイルと対応していれば基本的にそのフルパス
    Private currentFileName As String = ""

    ''' <summary>
    ''' Only stored here; this form never reads it itself.
    ''' </summary>
    Private cIsBusy As Boolean = False
    Friend Property IsBusy() As Boolean
        Get
            Return cIsBusy
        End Get
        Set(ByVal Value As Boolean)
            cIsBusy = Value
        End Set
    End Property
#End Region


#Region "メニューバー"
    '------メニュー:ファイル
    Public Sub OnNewMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Menu handlers take plain EventArgs and have no button check.
        NewDocument()
    End Sub
    Public Sub OnOpenMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenFile()
    End Sub

    '保存
    Public Sub OnSaveMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SaveFile()
    End Sub

    '名前をつけて保存
    Public Sub OnSaveAsMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SaveAsFile()
    End Sub

    '印刷
    Public Sub OnPrint5mmMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Print5mm()
    End Sub
#End Region

    ''' <summary>
    ''' Unlike the other buttons, there is no left-button check, so any mouse button opens the
    ''' gallery.
    ''' </summary>
    Public Sub OnGalleryButtonClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        OpenGallery()
    End Sub
    Public Sub OnGalleryMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenGallery()
    End Sub

    Public Sub OnRotateRightClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Turns by quarter turns; the value is not wrapped here, so three left clicks from 0 give
        ' -270.
        trayCurrent.TrayAngle += 90
    End Sub
    Public Sub OnRotateLeftClick(ByVal sender As Object, ByVal e As EventArgs)
        trayCurrent.TrayAngle -= 90
    End Sub

    ''' <summary>
    ''' No left-button check here either, unlike the 5 mm print button.
    ''' </summary>
    Public Sub OnPrint3mmButtonClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Print3mm()
    End Sub
    Public Sub OnPrint3mmMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Print3mm()
    End Sub
End Class
