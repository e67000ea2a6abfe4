' A modal picker that records which tray or plate shape the user chose and closes with OK, or
' closes with Cancel without changing the choice. Each shape handler stores a fixed key string,
' which callers read through SelectedShape once the dialog returns. On load the form draws two
' pink elliptical borders into an off-screen bitmap and clips itself to an ellipse. OnPaint only
' copies that bitmap, so OnFormLoad must run before the first paint.
Partial Public Class TraySelectForm

    Public Sub New()
        InitializeComponent()
        setTexts()

    End Sub

    Private Sub setTexts()
        Me.btnCancel.Text = "キャンセル"
        Me.btnCircle.Text = "まる トレイ"
        Me.btnCustom.Text = "カスタム"
        Me.btnSquare.Text = "しかく トレイ"
        Me.btnSquarePlate.Text = "しかく　プレート"
        Me.btnTriangle.Text = "さんかく トレイ"
        Me.btnTrianglePlate.Text = "さんかく プレート"
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Me.imgBackGround, 0, 0, Me.imgBackGround.Width, Me.imgBackGround.Height)
    End Sub

    Dim path As New System.Drawing.Drawing2D.GraphicsPath

    Private m_newTrayType As String
    Public ReadOnly Property SelectedShape() As String
        Get
            ' Stays Nothing if the dialog was cancelled before any shape was picked.
            Return Me.m_newTrayType
        End Get
    End Property

    Public Sub OnTriangleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "triangle"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub OnTrianglePlateClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "triangle-plate"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub OnSquareClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "square"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub OnCircleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "circle"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub OnCustomClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "custom"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Leaves m_newTrayType as it was, so callers should check the DialogResult before reading
    ''' SelectedShape.
    ''' </summary>
    Public Sub OnCancelClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private imgBackGround As Bitmap
    Private grBackGround As Graphics

    Public Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.imgBackGround = New Bitmap(Me.Size.Width, Me.Size.Height)
        Me.grBackGround = Graphics.FromImage(Me.imgBackGround)
        Me.grBackGround.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim borderPen2 As New Pen(System.Drawing.ColorTranslator.FromHtml("#F775BD"), 3)
        Dim borderPen3 As New Pen(System.Drawing.ColorTranslator.FromHtml("#F775BD"), 2)
        ' For a 300-pixel-wide form, the outer ring spans 2 to 297 and the inner ring spans 6 to
        ' 293, leaving a 4-pixel gap between the rings.
        Me.grBackGround.DrawEllipse(borderPen2, 2, 2, Me.Size.Width - 5, Me.Size.Height - 4)
        Me.grBackGround.DrawEllipse(borderPen3, 6, 6, Me.Size.Width - 13, Me.Size.Height - 12)
        ' Only the drawing surface is released; the bitmap itself is kept for OnPaint.
        borderPen2.Dispose() : borderPen3.Dispose() : Me.grBackGround.Dispose()

        ' The clip ellipse uses the full form size, so the corners outside it are neither drawn
        ' nor clickable.
        path.AddEllipse(0, 0, Me.Size.Width, Me.Size.Height)
        Me.Region = New Region(path)
    End Sub

    Private Sub OnSquarePlateClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_newTrayType = "square-plate"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
