''' <summary>
''' Lets the caller pick between overwriting and appending, or cancel. Each button closes the dialog
''' with its own result: Overwrite gives Yes, Append gives No, Cancel gives Cancel.
''' </summary>
Public Class dlgCSVExportOptions

    Private Sub cmdOverwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOverwrite.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppend.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
