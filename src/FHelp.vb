''' <summary>
''' Dialog whose OK button sets DialogResult OK, closing it when modal.
''' </summary>
Public Class FHelp

    Private Sub BOK_Click(sender As Object, e As EventArgs) Handles BOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
