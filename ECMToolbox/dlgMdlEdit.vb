''' <summary>
''' Modal editor for a motor program's name, part number, publication status and notes, which checks
''' the entered text before reporting OK to the caller. The dialog starts with a Cancel result, and
''' only the OK handler changes it. The OK handler stops at the first failed check, so the user
''' fixes one field at a time. Both buttons hide the form rather than close it, so the caller can
''' still read the fields after the dialog returns.
''' </summary>
Public Class dlgMdlEdit

    Public Sub New()
        InitializeComponent()
        ' Start with Cancel so that a dialog dismissed without either button still reads as
        ' cancelled.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#Region " User Defined Event Procedures "
#Region "Cmd cancel"
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
#End Region

#Region "Cmd Ok"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Check for valid name
        If txtMtrPgmName.Text = "" Then
            MsgBox("Please provide a motor program name.", MsgBoxStyle.OkOnly, "Name Error")
            Exit Sub
        End If
        ' Each character must be whitespace, a letter or digit, an underscore or a dash. For
        ' example, "Pump #2" is rejected when the loop reaches '#'.
        For msp = 0 To (txtMtrPgmName.Text.Length - 1)
            If Not Char.IsWhiteSpace(txtMtrPgmName.Text(msp)) And _
                Not Char.IsLetterOrDigit(txtMtrPgmName.Text(msp)) And _
                txtMtrPgmName.Text(msp) <> "_" And _
                txtMtrPgmName.Text(msp) <> "-" Then
                MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the program name.  Please remove other characters from the program name.", MsgBoxStyle.OkOnly, "Program Name Formatting Error")
                Exit Sub
            End If
        Next
        ' Check for valid Part Number
        If txtOEMPrtNbr.Text = "" Then
            MsgBox("Please provide a unique part number.", MsgBoxStyle.OkOnly, "Part Number Error")
            Exit Sub
        End If
        ' Same character rule as the program name. The empty check above cannot catch a value made
        ' only of spaces, and this loop allows it too.
        For msp = 0 To (txtOEMPrtNbr.Text.Length - 1)
            If Not Char.IsWhiteSpace(txtOEMPrtNbr.Text(msp)) And _
                Not Char.IsLetterOrDigit(txtOEMPrtNbr.Text(msp)) And _
                txtOEMPrtNbr.Text(msp) <> "_" And _
                txtOEMPrtNbr.Text(msp) <> "-" Then
                MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the Part Number.  Please remove other characters from the Part Number.", MsgBoxStyle.OkOnly, "Part Number Formatting Error")
                Exit Sub
            End If
        Next
        ' Check for valid status
        If cboPubStatus.Text = "" Or cboPubStatus.SelectedIndex < 0 Then
            MsgBox("Please provide a publication status.", MsgBoxStyle.OkOnly, "Status Error")
            Exit Sub
        End If
        ' Check notes
        For Each NoteChar As Char In txtNotes.Text
            If (Not Char.IsWhiteSpace(NoteChar) And _
                Not Char.IsLetterOrDigit(NoteChar) And _
                NoteChar <> "_" And _
                NoteChar <> "-") Or _
                NoteChar = vbCr Or _
                NoteChar = vbLf Or _
                NoteChar = vbCrLf Then
                MsgBox("Only letters, digits, spaces, underscores, and dashes are allowed in the notes field.  (Please make sure you have not used a carriage return.)", MsgBoxStyle.OkOnly, "Notes Invalid")
                Exit Sub
            End If
        Next


        ' This is reached only after every check has passed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
#End Region
#End Region

End Class
