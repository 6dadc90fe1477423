Public Class frmNewProfile

    Private Sub btnCreateNewProfile_Click(sender As Object, e As EventArgs) Handles btnCreateNewProfile.Click
        ' Setting DialogResult ends ShowDialog without disposing the form, so txtResult stays readable
        ' and the main window is enabled again; Cancel leaves it empty.
        txtResult.Text = txtNewName.Text
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        txtResult.Text = ""
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
