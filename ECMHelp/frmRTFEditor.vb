Public Class frmRTFEditor
    Private _RTF As String
    ''' <summary>
    ''' RTFText reads and writes txtRTF.Rtf directly, so a caller sets it before showing the form
    ''' and reads it back after Save to get the edited document with its formatting.
    ''' </summary>
    Public Property RTFText() As String
        Get
            Dim rtfstring As String
            rtfstring = txtRTF.Rtf
            Return rtfstring
        End Get
        Set(ByVal Value As String)
            txtRTF.Rtf = Value
        End Set
    End Property

    Private Sub btnBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBold.Click
        Dim NewFontStyle As FontStyle
        Dim CurrentFont As Font
        CurrentFont = txtRTF.SelectionFont
        Try

            ' The current bold state decides the toggle: And Not clears the flag and Or sets it.
            ' For example, Bold Or Italic with bold on becomes Italic, and Regular becomes Bold.
            ' When the selection spans several fonts, SelectionFont is Nothing, reading .Bold
            ' throws, and the Catch leaves the text as it was.
            If txtRTF.SelectionFont.Bold = True Then
                NewFontStyle = CurrentFont.Style And Not FontStyle.Bold
            Else
                NewFontStyle = CurrentFont.Style Or FontStyle.Bold
            End If

            ' Only the bold flag changes, so any italic or underline already on the selection
            ' is kept.
            Dim NewFont As Font = New Font(CurrentFont, NewFontStyle)
            txtRTF.SelectionFont = NewFont
            ' Focus puts the caret back in the editor, so typing carries on after a toolbar button
            ' is clicked.
            txtRTF.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnItalics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItalics.Click
        Dim NewFontStyle As FontStyle
        Dim CurrentFont As Font
        CurrentFont = txtRTF.SelectionFont
        Try
            ' This is the same toggle as bold, applied to the italic flag only.
            If txtRTF.SelectionFont.Italic = True Then
                NewFontStyle = CurrentFont.Style And Not FontStyle.Italic
            Else
                NewFontStyle = CurrentFont.Style Or FontStyle.Italic
            End If
            Dim NewFont As Font = New Font(CurrentFont, NewFontStyle)
            txtRTF.SelectionFont = NewFont
            txtRTF.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnderline.Click
        Dim NewFontStyle As FontStyle
        Dim CurrentFont As Font
        CurrentFont = txtRTF.SelectionFont

        Try
            ' This is the same toggle as bold, applied to the underline flag only.
            If txtRTF.SelectionFont.Underline = True Then
                NewFontStyle = CurrentFont.Style And Not FontStyle.Underline
            Else
                NewFontStyle = CurrentFont.Style Or FontStyle.Underline
            End If
            Dim NewFont As Font = New Font(CurrentFont, NewFontStyle)
            txtRTF.SelectionFont = NewFont
            txtRTF.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnLeftA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftA.Click
        ' SelectionAlignment applies to every paragraph the selection touches, or to the caret's
        ' paragraph when nothing is selected.
        txtRTF.SelectionAlignment = HorizontalAlignment.Left
        txtRTF.Focus()
    End Sub

    Private Sub btnCenterA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCenterA.Click
        txtRTF.SelectionAlignment = HorizontalAlignment.Center
        txtRTF.Focus()
    End Sub

    Private Sub btnRightA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightA.Click
        txtRTF.SelectionAlignment = HorizontalAlignment.Right
        txtRTF.Focus()
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        ' With the Apply button hidden, the font changes only when the dialog closes with OK.
        Fonts.ShowApply = False
        
        If Fonts.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Fonts.Font replaces the whole selection font, so the dialog's returned style
            ' overrides any earlier bold, italic or underline toggles on that text.
            txtRTF.SelectionFont = Fonts.Font
            txtRTF.Focus()
        End If

    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click

        ' The chosen color goes to the selected text, or to the caret position for new typing when
        ' nothing is selected.
        If Colors.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtRTF.SelectionColor = Colors.Color
            txtRTF.Focus()
        End If
    End Sub

    Private Sub btnLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLink.Click
        Dim frm As New frmURL
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The URL replaces any selected text and is padded with spaces so it does not run into
            ' the neighbouring words.
            txtRTF.SelectedText = " " & frm.txtURL.Text & " "
            frm.Close()
        End If
        ' Dispose runs whether the URL dialog ended with OK or not, so it is released however it
        ' closed.
        frm.Dispose()
    End Sub

    Private Sub txtRTF_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtRTF.LinkClicked
        ' Process.Start passes the clicked link text to the shell, which opens it with its default
        ' handler, such as a browser for an http address.
        Process.Start(e.LinkText)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The form is hidden rather than closed, so the caller can still read RTFText after
        ' ShowDialog returns and then discard it on Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' OK tells the caller to keep the edits by reading RTFText.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub txtRTF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRTF.TextChanged

    End Sub

    Private Sub btnBullet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBullet.Click
        ' The bullet state flips from its current value for the selected paragraphs, so pressing
        ' the button again removes the bullets.
        txtRTF.SelectionBullet = Not (txtRTF.SelectionBullet)
        txtRTF.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtRTF.SelectedRtf = "{\rtf \fs=14 \par }"

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
