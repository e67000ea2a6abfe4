' Lets the user choose the pattern a print preview shows: none, the current design, a saved file,
' or one of the hand modes. Choosing the design or a file refills the Dimples of the assigned
' Canvas and then asks the host form to refresh its preview; the form's Tag decides which form
' type it is. _lastChecked records the last choice that took effect, so a cancelled file dialog
' can restore it. Canvas must be set before the design or file choice is made.
Imports System.IO

Public Class TraySettingsPanel
    Private _canvas As DimpleCanvas
    Private _previewBounds As RectangleF
    Private _lastChecked As RadioButton

    Public Sub New()
        InitializeComponent()
        InitializeSelection()
    End Sub

    Private Sub InitializeSelection()
        ' Starts on none, so a file dialog cancelled on first use falls back to it.
        Me._lastChecked = Me.radioNone
    End Sub

    Protected Overloads Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Shows the panel's own Text in its label.
        Me.lblTray.Text = Me.Text
    End Sub

    Public Property Canvas() As DimpleCanvas
        Get
            Return Me._canvas
        End Get
        Set(ByVal Value As DimpleCanvas)
            Me._canvas = Value
        End Set
    End Property

    Public Property PreviewBounds() As RectangleF
        Get
            Return Me._previewBounds
        End Get
        Set(ByVal Value As RectangleF)
            Me._previewBounds = Value
        End Set
    End Property

    Public Sub HandleDesignChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' CheckedChanged also fires when the button is unchecked; that call returns here.
        If Not radioDesign.Checked Then Exit Sub
        ' Empties the list and then adds each of the main grid's dimples in order, along with its
        ' shape key, without building a new layout.
        Me._canvas.Dimples.Clear()
        Me._canvas.ShapeKey = My.Forms.MainForm.TrayGrid.ShapeKey
        Dim i As Integer = 0
        While (i <= My.Forms.MainForm.TrayGrid.Dimples.Count - 1)
            Me._canvas.Dimples.Add(My.Forms.MainForm.TrayGrid.Dimples(i))
            i = (i + 1)
        End While

        Me._lastChecked = CType(sender, RadioButton)

        ' Tag "5" marks a PrintLayoutForm host; any other host is cast to BeadLayoutPrintForm.
        If Me.FindForm().Tag = "5" Then
            With CType(Me.FindForm(), PrintLayoutForm)
                .RefreshPreview()
            End With
        Else
            With CType(Me.FindForm(), BeadLayoutPrintForm)
                .RefreshPreview()
            End With
        End If
    End Sub

    Public Sub HandleFileChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        If radioFile.Checked Then
            Me.LoadFromFile()
        Else
            Exit Sub
        End If
    End Sub

    Public Sub HandleOpenClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unchecking first makes the check below raise CheckedChanged even when file was already
        ' chosen, so the dialog opens again.
        Me.radioFile.Checked = False

        Me.radioFile.Checked = True
    End Sub

    Public Sub LoadFromFile()
        ' These defaults stay when the file has no TrayType or angle entry.
        Dim sTrayType As String = "square"
        Dim beads As Bitmap = Nothing
        Dim curAngle As Single = 0

        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim strm As Stream = Nothing
            Dim rsxr As System.Resources.ResourceReader

            Try
                strm = OpenFileDialog1.OpenFile()
                rsxr = New System.Resources.ResourceReader(strm)

                Try
                    Dim entries As IDictionaryEnumerator = rsxr.GetEnumerator()
                    Dim resType As String = Nothing
                    Dim resData As Byte() = Nothing
                    While entries.MoveNext()
                        ' GetResourceData returns the stored type name, and built-in primitives
                        ' carry the ResourceTypeCode. prefix. A TrayType or angle stored as any
                        ' other type is skipped, and its default is kept.
                        rsxr.GetResourceData(entries.Key.ToString, resType, resData)
                        Select Case entries.Key.ToString
                            Case "TrayType"
                                If resType.StartsWith("ResourceTypeCode.", StringComparison.Ordinal) Then sTrayType = CStr(entries.Value)
                            Case "angle"
                                If resType.StartsWith("ResourceTypeCode.", StringComparison.Ordinal) Then curAngle = CSng(entries.Value)
                            ' The bitmap is rebuilt from its raw stored bytes by ReadBitmapData
                            ' rather than taken from entries.Value.
                            Case "beads" : beads = ReadBitmapData(resData)
                        End Select
                    End While

                    rsxr.Close()
                    strm.Close()

                    Me._canvas.Dimples.Clear()

                    Me._canvas.ShapeKey = sTrayType
                    Dim r As Integer = 0
                    Dim c As Integer = 0
                    Dim cell As Bead

                    ' Each pixel maps to one dimple, with x as the column and y as the row; a 21 ×
                    ' 21 bitmap yields up to 441 dimples. Without a beads entry, beads is Nothing,
                    ' and this line throws into the Catch below.
                    While (r <= beads.Height - 1)
                        While (c <= beads.Width - 1)

                            cell = New Bead
                            cell.BeadColor = beads.GetPixel(c, r)
                            If cell.BeadColor <> Color.Transparent Then
                                cell.Column = c
                                cell.Row = r
                                Me._canvas.Dimples.Add(cell)
                            End If

                            c = (c + 1)
                        End While

                        c = 0
                        r = (r + 1)
                    End While

                    Me._lastChecked = Me.radioFile

                    If Me.FindForm().Tag = "5" Then
                        With CType(Me.FindForm(), PrintLayoutForm)
                            .RefreshPreview()
                        End With
                    Else
                        With CType(Me.FindForm(), BeadLayoutPrintForm)
                            .RefreshPreview()
                        End With
                    End If
                Catch ex As Exception
                    ' Catches everything in the inner block, including ReadBitmapData's
                    ' ArgumentException. The outer handlers therefore see only failures from
                    ' opening the file or constructing the reader.
                    MessageBox.Show("ファイルの読込みに失敗しました。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Finally
                    Try
                        ' Also runs after Exit Sub. Each close is wrapped because beads may be
                        ' Nothing and the reader and stream may already be closed.
                        beads.Dispose()
                    Catch
                    End Try

                    Try
                        rsxr.Close()
                    Catch
                    End Try

                    Try
                        strm.Close()
                    Catch
                    End Try
                End Try
            Catch ern As Exception When (TypeOf ern Is BadImageFormatException OrElse TypeOf ern Is ArgumentException)
                ' The reader refused the file (a short one gives BadImageFormatException); the
                ' opened file is closed here.
                Try
                    strm.Close()
                Catch
                End Try
                MessageBox.Show("ウォータービーズデザイナーで読み込める形式のファイルではありません。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Catch exio As IOException
                ' Reached when OpenFile cannot open the chosen file.
                MessageBox.Show("このファイルは他のアプリケーションによって使用中か、ファイルへのアクセス権限が制限されているため開けませんでした。", "ファイルエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        Else
            ' On cancel, re-checking the last choice unchecks the file button. If file was already
            ' the last choice, it stays checked and the earlier dimples remain.
            Me._lastChecked.Checked = True
        End If
    End Sub

    ' A stored Bitmap carries its image bytes as one inline byte array that closes the record stream.
    Private Shared Function ReadBitmapData(ByVal data As Byte()) As Bitmap
        If data Is Nothing OrElse data.Length < 12 OrElse data(data.Length - 1) <> 11 Then
            Throw New ArgumentException()
        End If
        Dim i As Integer = 0
        ' Stopping at Length - 11 keeps i + 9 and the four length bytes inside the array.
        While i <= data.Length - 11
            ' Looks for an offset i with 15 at i, 2 at i + 9, and an Int32 at i + 5 equal to the
            ' count of bytes from i + 10 up to the final byte. For example, with 100 bytes and i =
            ' 20 the length must be 69, so the image is bytes 30 to 98 and byte 99 is the closing
            ' 11.
            If data(i) = 15 AndAlso data(i + 9) = 2 AndAlso BitConverter.ToInt32(data, i + 5) = data.Length - i - 11 Then
                ' The MemoryStream is left open because a Bitmap built from a stream needs that
                ' stream for its lifetime. LoadFromFile disposes the Bitmap.
                Return New Bitmap(New MemoryStream(data, i + 10, data.Length - i - 11))
            End If
            i += 1
        End While
        ' No offset matched; the caller's Catch reports this as a read failure.
        Throw New ArgumentException()
    End Function

    Public Sub HandleNoneChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Choosing none leaves the canvas dimples as they were and only refreshes the preview.
        If radioNone.Checked Then

            Me._lastChecked = CType(sender, RadioButton)

            If Me.FindForm().Tag = "5" Then
                With CType(Me.FindForm(), PrintLayoutForm)
                    .RefreshPreview()
                End With
            Else
                With CType(Me.FindForm(), BeadLayoutPrintForm)
                    .RefreshPreview()
                End With
            End If
        End If
    End Sub

    Public ReadOnly Property HasPattern() As Boolean
        Get
            ' True for every choice except none, including the hand modes.
            Return Not radioNone.Checked
        End Get
    End Property

    Public Property SelectedMode() As String
        Get
            If radioDesign.Checked Then
                Return "design"
            ElseIf radioFile.Checked Then
                Return "file"
            ElseIf radioNone.Checked Then
                Return "none"
            ElseIf radioHandCircle.Checked Then
                Return "hand-circle"
            ElseIf radioHandTriangle.Checked Then
                Return "hand-triangle"
            ElseIf radioHandSquare.Checked Then
                Return "hand-square"
            End If
            ' Reached only when no button is checked.
            Return "error"
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "design" : radioDesign.Checked = True
                Case "hand-circle" : radioHandCircle.Checked = True
                Case "hand-triangle" : radioHandTriangle.Checked = True
                Case "hand-square" : radioHandSquare.Checked = True
                ' "file" and any unlisted value check radioNone. Checking radioDesign this way
                ' copies the main grid through HandleDesignChecked.
                Case Else : radioNone.Checked = True
            End Select
        End Set
    End Property
End Class
