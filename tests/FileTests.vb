Imports System.IO
Imports System.Resources

''' <summary>
''' Saves, opens and closes through the program's own file dialogs and prompts, then checks what
''' reached disk and the tray.
''' </summary>
Public Class FileTests
    Private Shared Function TempFile(ByVal extension As String) As String
        ' The "N" format gives 32 hex digits, so each call names a new file in the temp folder.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    Private Shared Sub Open(ByVal main As MainForm, ByVal file As String)
        ' Choose types the path into the dialog's name box and presses its accept button.
        Answering(Sub() main.OpenFile(), Choose(file))
    End Sub

    ''' <summary>
    ''' A circle with two colours at 45 degrees, saved to a new file.
    ''' </summary>
    Private Shared Function SaveDesign(ByVal main As MainForm) As String
        Dim file As String = TempFile(".wbd")
        ' The circle's 63 by 11 grid holds both column 40 and row 10.
        TrayOf(main).InitWithTrayType("circle")
        BeadAt(main, 3, 2).BeadColor = Color.Red
        BeadAt(main, 40, 10).BeadColor = Color.FromArgb(255, 10, 200, 30)
        TrayOf(main).TrayAngle = 45
        Answering(Sub() main.SaveAsFile(), Choose(file))
        Assert.True(IO.File.Exists(file))
        Return file
    End Function

    <Fact>
    Public Sub ASavedDesignOpensWithItsTypeColoursAndAngle()
        RunProgram(Sub(main)
                       Dim file As String = SaveDesign(main)
                       ' A successful Save As clears the dirty flag.
                       Assert.False(TrayOf(main).IsDirty)
                       ' A square tray replaces the design, so everything checked after the open
                       ' must come from the file.
                       Answering(Sub() main.NewDocument(), Sub(f) CType(f, TraySelectForm).OnSquareClick(Nothing, EventArgs.Empty))
                       Open(main, file)
                       Assert.Equal("circle", TrayOf(main).TrayType)
                       Assert.Equal(45.0, TrayOf(main).TrayAngle)
                       ' Compared through ToArgb because a colour read back from a pixel never
                       ' equals the named Color.Red.
                       Assert.Equal(Color.Red.ToArgb(), BeadAt(main, 3, 2).BeadColor.ToArgb())
                       Assert.Equal(Color.FromArgb(255, 10, 200, 30), BeadAt(main, 40, 10).BeadColor)
                       ' Exactly two dimples are coloured: the file gives no colour to any other.
                       Assert.Equal(2, main.TrayGrid.Dimples.Cast(Of Bead)().Count(Function(b) b.BeadColor <> Color.Transparent))
                       Assert.False(TrayOf(main).IsDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AFileGivenAtStartOpensWithTheWindow()
        Dim file As String = Nothing
        ' The first run saves and closes; the second gets the path as its command-line argument.
        RunProgram(Sub(main) file = SaveDesign(main))
        RunProgram(New String() {file}, Sub(main)
                                             Assert.Equal("circle", TrayOf(main).TrayType)
                                             Assert.Equal(Color.Red.ToArgb(), BeadAt(main, 3, 2).BeadColor.ToArgb())
                                         End Sub)
    End Sub

    <Fact>
    Public Sub SaveOnAnUntitledTrayAsksForANameAndCancelOrAFailedWriteLeavesItUnsaved()
        RunProgram(Sub(main)
                       TrayOf(main).IsDirty = True
                       Dim saved As Boolean = True
                       ' Answered is shared and never cleared here, so counts are taken relative
                       ' to what it held before.
                       Dim asked As Integer = Answered.Count
                       ' With no file name yet, SaveFile asks for one; Cancel makes it return
                       ' False and keeps the tray dirty.
                       Answering(Sub() saved = main.SaveFile(), Cancel)
                       Assert.Equal(asked + 1, Answered.Count)
                       Assert.False(saved)
                       Assert.True(TrayOf(main).IsDirty)
                       ' The data reaches a full device only as the file is written out: one message.
                       Answering(Sub() saved = main.WriteFile("/dev/full"), Ok)
                       Assert.Equal(asked + 2, Answered.Count)
                       Assert.Equal(1, Shown("ファイルの保存に失敗しました。"))
                       Assert.False(saved)
                       Assert.True(TrayOf(main).IsDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AFileThatIsNotADesignOrLacksItsBeadsGivesItsOwnMessage()
        Dim text As String = TempFile(".wbd")
        ' Plain text, not a resource file.
        IO.File.WriteAllText(text, "not a design")
        Dim noBeads As String = TempFile(".wbd")
        ' A resource file that holds a tray type and an angle but no beads.
        Using writer As New ResourceWriter(noBeads)
            writer.AddResource("TrayType", "triangle")
            writer.AddResource("angle", 30.0F)
        End Using
        RunProgram(Sub(main)
                       ' A painted bead shows whether the old design survives the failed open.
                       BeadAt(main, 5, 5).BeadColor = Color.Red
                       Answering(Sub() main.OpenFile(), Choose(text), Ok)
                       Assert.Equal(1, Shown("ウォータービーズデザイナーで読み込める形式のファイルではありません。"))
                       ' Cleared so that no save prompt comes first and takes the answers meant
                       ' for the file dialog and the message.
                       TrayOf(main).IsDirty = False
                       Answering(Sub() main.OpenFile(), Choose(noBeads), Ok)
                       Assert.Equal(1, Shown("ファイルの読込みに失敗しました。"))
                       ' The tray is made anew with the type read, with no bead of the old design.
                       Assert.Equal("triangle", TrayOf(main).TrayType)
                       Assert.All(main.TrayGrid.Dimples.Cast(Of Bead)(), Sub(b) Assert.Equal(Color.Transparent, b.BeadColor))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheClosePromptCancelKeepsTheWindowAndYesSavesBeforeClosing()
        Dim file As String = Nothing
        RunProgram(Sub(main)
                       file = SaveDesign(main)
                       ' The change after saving, with the dirty flag set, makes Close ask about
                       ' saving.
                       BeadAt(main, 0, 0).BeadColor = Color.Blue
                       TrayOf(main).IsDirty = True
                       ' Cancel at the prompt leaves the window open and visible.
                       Answering(Sub() main.Close(), Cancel)
                       Assert.False(main.IsDisposed)
                       Assert.True(main.Visible)
                       ' Yes saves to the file named by the earlier Save As and then closes the
                       ' window.
                       Answering(Sub() main.Close(), Sub(f) f.DialogResult = DialogResult.Yes)
                       Assert.True(main.IsDisposed)
                   End Sub)
        ' A new run opening that file shows the blue saved before closing.
        RunProgram(New String() {file}, Sub(main) Assert.Equal(Color.Blue.ToArgb(), BeadAt(main, 0, 0).BeadColor.ToArgb()))
    End Sub

    <Fact>
    Public Sub TheClosePromptNoClosesWithoutSaving()
        RunProgram(Sub(main)
                       TrayOf(main).IsDirty = True
                       Answering(Sub() main.Close(), Sub(f) f.DialogResult = DialogResult.No)
                       Assert.True(main.IsDisposed)
                   End Sub)
    End Sub
End Class
