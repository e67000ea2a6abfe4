Namespace My
    ' The VB application framework starts the program with MainForm as its startup form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.BeadDesigner.My.Forms.MainForm
        End Sub
    End Class
End Namespace
