Imports System.IO

Public Class PrintTests
    ''' <summary>
    ''' Pages printed so far by the PDF printer.
    ''' </summary>
    Private Shared Function Pages() As Integer
        ' PDFs under $HOME/PDF; the count is compared before and after, so older files do not
        ' matter, and a missing folder counts as none.
        Dim folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Return If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf").Length, 0)
    End Function

    <Fact>
    Public Sub Print5mmPreviewsTheDesignAndPrintsItsPage()
        RunProgram(Sub(main)
                       BeadAt(main, 10, 10).BeadColor = Color.Red
                       Dim before As Integer = Pages()
                       ' Caught inside the answer, so the panel can still be checked after its
                       ' form has closed.
                       Dim top As TraySettingsPanel = Nothing
                       Answering(Sub() main.Print5mm(),
                                 Sub(f)
                                     top = Field(Of TraySettingsPanel)(f, "ptsTop")
                                     ' A nested Answering: its timer, now the innermost, answers
                                     ' the print dialog while the outer one waits.
                                     Answering(Sub() CType(f, PrintLayoutForm).PrintWithDialog(), Ok)
                                     f.Close()
                                 End Sub)
                       Assert.Equal("design", top.SelectedMode)
                       Assert.Equal("square", top.Canvas.ShapeKey)
                       ' Bead keeps the default Equals, so this finds the main tray's own Bead
                       ' object in the preview.
                       Assert.Contains(BeadAt(main, 10, 10), top.Canvas.Dimples.Cast(Of Bead)())
                       ' Printing can take a while, so the wait is up to 30 seconds.
                       Assert.True(PumpUntil(Function() Pages() > before, 30000))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ATraysSourceIsASavedFileAndCancellingTheFileDialogKeepsTheChoice()
        RunProgram(Sub(main)
                       Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wbd")
                       TrayOf(main).InitWithTrayType("triangle")
                       BeadAt(main, 2, 3).BeadColor = Color.Green
                       ' WriteFile writes to the given path with no dialog and returns True on
                       ' success.
                       Assert.True(main.WriteFile(file))
                       Dim empty As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wbd")
                       IO.File.WriteAllBytes(empty, New Byte() {})
                       Dim modes As New List(Of String)
                       Dim bottom As TraySettingsPanel = Nothing
                       Answering(Sub() main.Print5mm(),
                                 Sub(f)
                                     bottom = Field(Of TraySettingsPanel)(f, "ptsBottom")
                                     ' Cancelling the first open leaves the mode at "none".
                                     Answering(Sub() bottom.HandleOpenClick(Nothing, EventArgs.Empty), Cancel)
                                     modes.Add(bottom.SelectedMode)
                                     Answering(Sub() bottom.HandleOpenClick(Nothing, EventArgs.Empty), Choose(file))
                                     modes.Add(bottom.SelectedMode)
                                     ' Cancelling after a file is loaded keeps "file".
                                     Answering(Sub() bottom.HandleOpenClick(Nothing, EventArgs.Empty), Cancel)
                                     modes.Add(bottom.SelectedMode)
                                     ' An empty file is refused with its message; the tray keeps its beads.
                                     Answering(Sub() bottom.HandleOpenClick(Nothing, EventArgs.Empty), Choose(empty), Ok)
                                     f.Close()
                                 End Sub)
                       ' One mode is recorded after each of the first three opens.
                       Assert.Equal(New String() {"none", "file", "file"}, modes)
                       Assert.Equal(1, Shown("ウォータービーズデザイナーで読み込める形式のファイルではありません。"))
                       Assert.Equal("triangle", bottom.Canvas.ShapeKey)
                       ' Single also shows that the panel lists only the dimple painted in the
                       ' file.
                       Dim painted As Bead = bottom.Canvas.Dimples.Cast(Of Bead)().Single()
                       Assert.Equal(Color.Green.ToArgb(), painted.BeadColor.ToArgb())
                       Assert.Equal(New Point(2, 3), New Point(painted.Column, painted.Row))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Print3mmPrintsATriangleDesign()
        RunProgram(Sub(main)
                       TrayOf(main).InitWithTrayType("triangle")
                       BeadAt(main, 5, 5).BeadColor = Color.Red
                       Dim before As Integer = Pages()
                       Answering(Sub() main.Print3mm(),
                                 Sub(f)
                                     ' The print dialog is answered OK; the page then goes to the
                                     ' PDF printer.
                                     Answering(Sub() CType(f, BeadLayoutPrintForm).ShowPrintDialog(), Ok)
                                     f.Close()
                                 End Sub)
                       Assert.True(PumpUntil(Function() Pages() > before, 30000))
                       ' A triangle design prints with no square-layout warning.
                       Assert.Equal(0, Shown("レイアウトを印刷しようとしました"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Print3mmWarnsThatASquareDesignCannotBeUsed()
        Const warning As String = "「しかく」レイアウトを印刷しようとしました"
        RunProgram(Sub(main)
                       ' The warning comes while the preview is drawn.
                       Using layout As New BeadLayoutPrintForm
                           Answering(Sub()
                                         layout.Show()
                                         ' Show returns at once, so the action pumps messages
                                         ' itself, or Answering would end before the warning
                                         ' opens.
                                         PumpUntil(Function() Shown(warning) > 0)
                                     End Sub, Ok, Ok, Ok)
                       End Using
                       Assert.True(Shown(warning) > 0)
                   End Sub)
    End Sub
End Class
