''' <summary>
''' Dialog for entering a URL in txtURL. The Insert button and the Enter key both set the result to
''' OK, and Cancel sets it to Cancel. Each of them hides the form rather than closing it, so the
''' instance stays alive and its text can still be read.
''' </summary>
Public Class frmURL

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Hide()
    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Hide()
    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged

    End Sub

    Private Sub txtURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtURL.KeyDown
        If e.KeyCode = Keys.Enter Then
            DialogResult = Windows.Forms.DialogResult.OK
            Hide()
        End If
    End Sub

    Private Sub frmURL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
