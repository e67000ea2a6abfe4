Partial Public Class LicenseForm
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        AddHandler Me.btnOK.Click, New System.EventHandler(AddressOf Me.OnOkClick)
    End Sub

    Public Sub OnPasteClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Replaces the whole text box contents rather than inserting at the caret.
        Me.txtLicense.Text = Clipboard.GetText()
    End Sub

    Public Sub OnEditMenuOpened(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs on every Edit menu opening, so Paste's state follows the current clipboard.
        If Clipboard.ContainsText() = True Then
            Me.tsmiEditPaste.Enabled = True
        Else
            Me.tsmiEditPaste.Enabled = False
        End If
    End Sub

End Class
