''' <summary>
''' Dialog whose OK button closes it with an OK result, and whose link label opens a Microsoft
''' download page through the shell, then closes without setting a result.
''' </summary>
Public Class dlgIncorrectFramework

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.microsoft.com/downloads/en/details.aspx?FamilyID=ab99342f-5d1a-413d-8319-81da479ab0d7")
        Me.Close()
    End Sub

End Class
