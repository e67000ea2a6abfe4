''' <summary>
''' Checks start-up: cancelling the licence dialog ends the run before the body is reached, and
''' behind that dialog the main window already shows its frame and version.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub CancellingTheLicenceDialogEndsTheProgram()
        Dim reached As Boolean = False
        ' Cancel answers the licence dialog in place of OK.
        RunProgram(New String() {}, Sub(main) reached = True, Cancel)
        Assert.False(reached)
        Assert.Contains("LicenseForm: ライセンス登録", Answered)
        Assert.DoesNotContain(Global.BeadDesigner.My.Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is MainForm AndAlso f.Visible)
    End Sub

    <Fact>
    Public Sub BehindTheLicenceTheMainWindowShowsItsFrameAndVersion()
        RunProgram(Sub(main)
                       Assert.Equal("Ver.1.0", Field(Of Label)(main, "lblVersion").Text)
                       Assert.NotNull(main.Region)
                       Assert.True(Field(Of TitledIconPanel)(main, "btnNewTray").Visible)
                   End Sub)
    End Sub
End Class
