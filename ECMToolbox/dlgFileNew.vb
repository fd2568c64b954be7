' Shows a modal dialog that collects a new application's name, an optional first program name,
' notes and a motor type, and returns OK only after every field passes validation. The Load
' handler fills the motor-type combo from licensed product types, looking each one up in the main
' form's MotorTypeDictionary. A caller can set SaveAsoptionvalue before showing the dialog to lock
' the combo on that type. The Cancel and FormClosing handlers re-enable the combo.
Imports ECM_Objects.Configuration
Public Class dlgFileNew
    Public SaveAsoptionvalue As Object
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Starting at Cancel means that any close which does not go through a fully validated OK
        ' click reports Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Shared bCheckSaveasClick As Boolean

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtAppName.Text.Trim() = "" Then
            MsgBox("Please provide an application name.", MsgBoxStyle.OkOnly, "App Name Required")
            Exit Sub
        End If
        ' Each character is tested, so "My App-2" passes, while "My.App" is rejected when the loop
        ' reaches the period.
        For i As Integer = 0 To txtAppName.Text.Length - 1
            If Not Char.IsWhiteSpace(txtAppName.Text(i)) AndAlso
                Not Char.IsLetterOrDigit(txtAppName.Text(i)) AndAlso
                txtAppName.Text(i) <> "_" AndAlso
                txtAppName.Text(i) <> "-" Then
                MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the application name.  Please remove other characters from the application name.",
                       MsgBoxStyle.OkOnly,
                       "App Name Formatting Error")
                Exit Sub
            End If
        Next

        ' The name is appended directly to DATA_FILE_PATH, so this rejects any name that matches
        ' an existing file there and prevents it from being overwritten.
        Dim oFileInfo As New System.IO.FileInfo(Settings.DATA_FILE_PATH & txtAppName.Text)
        If oFileInfo.Exists Then
            MsgBox("Application specified already exists.  Please provide a valid name for this application.", MsgBoxStyle.OkOnly, "Invalid File Spec")
            Exit Sub
        End If

        ' The program name is required and checked only while its textbox is shown.
        If txtMtrPgmName.Visible Then
            If txtMtrPgmName.Text = "" Then
                MsgBox("Please provide a name for the first program that will be included in this appliction.", MsgBoxStyle.OkOnly, "Invalid Motor Program Name")
                Exit Sub
            End If
            For i As Integer = 0 To txtMtrPgmName.Text.Length - 1
                If Not Char.IsWhiteSpace(txtMtrPgmName.Text(i)) AndAlso
                    Not Char.IsLetterOrDigit(txtMtrPgmName.Text(i)) AndAlso
                    txtMtrPgmName.Text(i) <> "_" AndAlso
                    txtMtrPgmName.Text(i) <> "-" Then
                    MsgBox("Only letters, numbers, spaces, underscores, and dashes are allowed in the program name.  Please remove other characters from the program name.",
                           MsgBoxStyle.OkOnly,
                           "Program Name Formatting Error")
                    Exit Sub
                End If
            Next
        End If

        For Each c As Char In txtAppNotes.Text
            ' And binds tighter than Or, so any disallowed character fails here. CR and LF are
            ' whitespace and would pass the first clause, so the extra Or terms reject them
            ' explicitly; for example, "a" followed by a line break fails at the CR.
            If ((Not Char.IsWhiteSpace(c)) And
                (Not Char.IsLetterOrDigit(c)) And
                (c <> "_") And
                (c <> "-") Or
                (c = Chr(13)) Or
                (c = Chr(10)) Or
                (c = vbCrLf)) Then

                MsgBox("Only letters, digits, spaces, underscores, and dashes are allowed in the notes field.  (Please make sure you have not used a carriage return.)",
                       MsgBoxStyle.OkOnly,
                       "Notes Invalid")
                Exit Sub
            End If
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        cboMotorType.Enabled = True
        SaveAsoptionvalue = New Object
        Me.Close()
    End Sub
    Private Sub dlgFileNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Globals.MainForm

            ' Load the motor type options:
            cboMotorType.ValueMember = "Type"
            cboMotorType.DisplayMember = "Name"

            ' A type is added only when its license entry has AllowApplicationAndProgramFunctions
            ' set. The added object is the MotorTypeDictionary entry, whose Type and Name
            ' properties the combo uses as its value and display members.
            For Each MotorProductType In dicCustomerLicense.Keys
                If dicCustomerLicense(MotorProductType).AllowApplicationAndProgramFunctions Then
                    cboMotorType.Items.Add(.MotorTypeDictionary(MotorProductType))
                End If
            Next

            cboMotorType.Sorted = True

            ' With zero or one licensed types there is nothing to choose, so the label and combo
            ' are hidden. The single item is still selected below.
            If cboMotorType.Items.Count <= 1 Then
                Me.lblMotorType.Visible = False
                Me.cboMotorType.Visible = False
            End If

        End With

        If cboMotorType.Items.Count > 0 Then
            cboMotorType.SelectedIndex = 0
        End If

        ' A preset value selects the matching dictionary item and disables the combo so that this
        ' type cannot be changed.
        If Not String.IsNullOrEmpty(SaveAsoptionvalue) Then
            Dim SeletecItem As Object = Globals.MainForm.MotorTypeDictionary.Item(SaveAsoptionvalue)

            cboMotorType.SelectedItem = SeletecItem

            cboMotorType.Enabled = False
        End If
    End Sub
    Private Sub dlgFileNew_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enabling the combo on every close means a reused dialog instance does not stay locked
        ' from a previous preset.
        cboMotorType.Enabled = True
    End Sub
End Class
