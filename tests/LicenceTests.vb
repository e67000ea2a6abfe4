''' <summary>
''' Shows the licence dialog on its own STA thread, outside the application framework. One test
''' checks that OK refuses both an empty and a typed code, as LicenseCheck.IsValid always returns
''' False. The other checks that Paste follows what the clipboard holds.
''' </summary>
Public Class LicenceTests
    <Fact>
    Public Sub OkWithAnyCodeShowsTheRefusalAndKeepsTheDialogOpen()
        OnOwnThread(AddressOf RefusesAnyCode)
    End Sub

    Private Sub RefusesAnyCode()
        Using dialog As New LicenseForm
            dialog.Show()
            Dim ok As Button = Field(Of Button)(dialog, "btnOK")
            ' Waits until the dialog is shown and its OK button can take focus.
            Assert.True(PumpUntil(Function() ok.CanSelect))
            For Each code As String In New String() {"", "ABCD-1234-EFGH"}
                Field(Of TextBox)(dialog, "txtLicense").Text = code
                ' Cleared so that Shown counts only the message from this click.
                Answered.Clear()
                Answering(Sub() ok.PerformClick(), Ui.Ok)
                Assert.Equal(1, Shown("ライセンスコードが正しくありません。"))
                Assert.True(dialog.Visible)
                Assert.Equal(DialogResult.None, dialog.DialogResult)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PasteIsEnabledOnlyWhileTheClipboardHoldsTextAndPastesIt()
        OnOwnThread(AddressOf PastesText)
    End Sub

    Private Sub PastesText()
        Using dialog As New LicenseForm
            dialog.Show()
            Dim paste As ToolStripMenuItem = Field(Of ToolStripMenuItem)(dialog, "tsmiEditPaste")
            ' A clipboard holding only a bitmap has no text, so Paste must be off.
            Clipboard.SetDataObject(New DataObject(DataFormats.Bitmap, New Bitmap(1, 1)))
            ' Called directly, as opening the Edit menu would call it.
            dialog.OnEditMenuOpened(Nothing, EventArgs.Empty)
            Assert.False(paste.Enabled)
            Clipboard.SetText("CODE-42")
            dialog.OnEditMenuOpened(Nothing, EventArgs.Empty)
            Assert.True(paste.Enabled)
            paste.PerformClick()
            Assert.Equal("CODE-42", Field(Of TextBox)(dialog, "txtLicense").Text)
        End Using
    End Sub
End Class
