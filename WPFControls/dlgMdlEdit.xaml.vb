''' <summary>
''' Interaction logic for dlgMdlEdit.xaml
''' </summary>
Partial Public Class dlgMdlEdit

    #Region "Constructors"
    Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen
    End Sub

    #End Region

    #Region "Event Handlers"

        #Region "btnCancel_Click"
        Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
            Me.DialogResult = False
            Me.Close()
        End Sub
        #End Region

        #Region "cmdOK_Click"
        ''' <summary>
        ''' Checks run in a fixed order and stop at the first failure, showing a message box and
        ''' leaving the dialog open so the user can correct that field. ShowDialog returns True only
        ''' when every check passes. The R part number box is not checked.
        ''' </summary>
        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
            'Validate the model name
            If (Me.txtMtrPgmName.Text = "") Then
                MsgBox("Please provide a motor program name.", MsgBoxStyle.OkOnly, "Name Error")
                Exit Sub
            End If

            ' Allowed characters are any Unicode letter or digit, any whitespace (tabs included),
            ' underscore and dash. For example "Pump-A_2" passes, while "Pump.A" fails at the
            ' period.
            For i = 0 To (Me.txtMtrPgmName.Text.Length - 1)
                If ((Char.IsWhiteSpace(Me.txtMtrPgmName.Text(i)) = False) And
                    (Char.IsLetterOrDigit(Me.txtMtrPgmName.Text(i)) = False) And
                    Not (CStr(Me.txtMtrPgmName.Text(i)) = "_") And
                    Not (CStr(Me.txtMtrPgmName.Text(i)) = "-")) Then

                    MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the program name.  Please remove other characters from the program name.", MsgBoxStyle.OkOnly, "Program Name Formatting Error")

                    Exit Sub
                Else

                End If
            Next

            'Validate the part number.
            If (Me.txtOEMPrtNbr.Text = "") Then
                MsgBox("Please provide a unique part number.", MsgBoxStyle.OkOnly, "Part Number Error")
                Exit Sub
            End If


            ' Same character rule as the program name. Uniqueness of the part number is not
            ' checked here.
            For i = 0 To (Me.txtOEMPrtNbr.Text.Length - 1)
                If ((Char.IsWhiteSpace(Me.txtOEMPrtNbr.Text(i)) = False) And
                    (Char.IsLetterOrDigit(Me.txtOEMPrtNbr.Text(i)) = False) And
                    Not (CStr(Me.txtOEMPrtNbr.Text(i)) = "_") And
                    Not (CStr(Me.txtOEMPrtNbr.Text(i)) = "-")) Then

                    MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the Part Number.  Please remove other characters from the Part Number.", MsgBoxStyle.OkOnly, "Part Number Formatting Error")

                    Exit Sub
                Else

                End If
            Next

            'Validate the pub state
            If (Me.cboPubStatus.Text = "" Or Me.cboPubStatus.SelectedIndex < 0) Then
                ' An empty text and a missing selection both fail, so text that is not a selected
                ' list entry is rejected.
                MsgBox("Please provide a publication status.", MsgBoxStyle.OkOnly, "Status Error")
                Exit Sub
            Else

            End If

            'Validate the notes.
            For Each thing As Char In Me.txtNotes.Text

                ' An empty notes field passes because the loop never runs. Carriage return and
                ' line feed count as whitespace, so the first clause lets them through and only
                ' the extra clauses reject them. Notes must therefore stay on one line.
                If ((Char.IsWhiteSpace(thing) = False) And
                    (Char.IsLetterOrDigit(thing) = False) And
                    Not (CStr(thing) = "_") And
                    Not (CStr(thing) = "-")) Or
                   (CStr(thing) = vbCr) Or
                   (CStr(thing) = vbLf) Or
                   (CStr(thing) = vbCrLf) Then

                    MsgBox("Only letters, digits, spaces, underscores, and dashes are allowed in the notes field.  (Please make sure you have not used a carriage return.)", MsgBoxStyle.OkOnly, "Notes Invalid")

                    Exit Sub
                Else

                End If
            Next

            ' Callers read the text boxes and combo box only after ShowDialog returns True. Cancel
            ' returns False and leaves every field unused.
            Me.DialogResult = True
            Me.Close()
        End Sub
        #End Region


    #End Region

End Class
