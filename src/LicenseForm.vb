Partial Public Class LicenseForm
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        AddHandler Me.btnOK.Click, New System.EventHandler(AddressOf Me.OnOkClick)
        ' Mono closes a modal form as soon as a button sets its DialogResult, before Click runs,
        ' so OK leaves the result to OnOkClick.
        Me.btnOK.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ' OK closes the dialog only when the licence check accepts the code; a refused code keeps it open.
    Public Sub OnOkClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If LicenseCheck.IsValid(Me.txtLicense.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("ライセンスコードが正しくありません。", "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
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
