Public Class frmNewProfile

    Private Sub btnCreateNewProfile_Click(sender As Object, e As EventArgs) Handles btnCreateNewProfile.Click
        ' Hiding keeps txtResult readable after the dialog closes; Cancel leaves it empty.
        txtResult.Text = txtNewName.Text
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        txtResult.Text = ""
        Me.Hide()
    End Sub
End Class
