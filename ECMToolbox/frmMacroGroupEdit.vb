' Shows the name, notes and last-edit details of either a Group or a Macro object, and writes an
' edited name and notes back to that object. Setting GroupOrMacro records which kind of object was
' given and fills the text boxes through UpdateUI. The OK handler trims the typed name and checks
' it with IsAValidName against fixed rules and the BadNames list, then assigns name and notes to
' the held object. BadNames must be assigned before OK is pressed, because validation loops over
' it. The dialog hides rather than closes, so the caller reads DialogResult afterwards.
Imports ZALVOLOR.MacroObjects

Public Class frmMacroGroupEdit
    ''' <summary>
    ''' Holds the object being edited; on OK the new name and notes are assigned to it rather than
    ''' to a separate result.
    ''' </summary>
    Private _obj As Object
    ''' <summary>
    ''' Only the GroupOrMacro setter assigns this, so until it runs the field keeps its default of
    ''' 0, which is ModeOptions.Group.
    ''' </summary>
    Private _mode As ModeOptions
    Private _badnames As ArrayList
    ''' <summary>
    ''' Member variable containing the object (Group or Macro) for which to show information.
    ''' </summary>
    ''' <value>A Group or Macro object.</value>
    ''' <returns>The Group or Macro object for which to show information.</returns>
    Public Property GroupOrMacro() As Object
        Get
            Return _obj
        End Get
        Set(ByVal value As Object)
            _obj = value
            ' The mode is worked out before UpdateUI runs; any object that is neither Group nor
            ' Macro becomes Unknown, which leaves the fields untouched and makes OK show an error.
            If TypeOf _obj Is Group Then
                _mode = ModeOptions.Group
            ElseIf TypeOf _obj Is Macro Then
                _mode = ModeOptions.Macro
            Else
                _mode = ModeOptions.Unknown
            End If
            UpdateUI()
        End Set
    End Property

    ''' <summary>
    ''' Member variable containing an ArrayList of object names that are forbidden for use.
    ''' </summary>
    ''' <value>An ArrayList of object names that cannot be used.</value>
    ''' <returns>An ArrayList containing object names that cannot be used.</returns>
    Public Property BadNames() As ArrayList
        Get
            Return _badnames
        End Get
        Set(ByVal value As ArrayList)
            _badnames = value
        End Set
    End Property

    Private Enum ModeOptions
        Group = 0
        Macro = 1
        Unknown = 2
    End Enum
    ''' <summary>
    ''' If the current object in memory is a Group or Macro, updates the dialog's user interface to show the current object's attributes.
    ''' </summary>
    Public Sub UpdateUI()
        ' Both branches do the same work apart from the cast and the caption; the last-edited
        ' value is the short date and short time, in the current culture, joined by one space.
        Select Case _mode
            Case ModeOptions.Group
                Dim grp As Group = _obj
                txtName.Text = grp.Name
                txtNotes.Text = grp.Notes
                txtEditedBy.Text = grp.EditedBy
                txtLastEdited.Text = grp.LastEdited.ToShortDateString & " " & grp.LastEdited.ToShortTimeString
                Me.Text = "Group Information"
            Case ModeOptions.Macro
                Dim m As Macro = _obj
                txtName.Text = m.Name
                txtNotes.Text = m.Notes
                txtEditedBy.Text = m.EditedBy
                txtLastEdited.Text = m.LastEdited.ToShortDateString & " " & m.LastEdited.ToShortTimeString
                Me.Text = "Macro Information"
            ' In Unknown mode the text boxes keep whatever they showed before.
            Case Else
                '# Not applicable
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If _mode = ModeOptions.Unknown Then
            MessageBox.Show("Unrecognize object.  Please report this problem to ZalroLia Corporation.", "Unrecognized Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The trimmed name is written back to the text box so the saved value is what the user
        ' sees; after this trim the trailing-space rule in IsAValidName can only be met by a
        ' period.
        txtName.Text = Trim(txtName.Text)
        If IsAValidName(txtName.Text) Then
            Select Case _mode
                Case ModeOptions.Group
                    Dim grp As Group = _obj
                    grp.Name = txtName.Text
                    grp.Notes = txtNotes.Text
                Case ModeOptions.Macro
                    Dim m As Macro = _obj
                    m.Name = txtName.Text
                    m.Notes = txtNotes.Text
            End Select
            Me.DialogResult = DialogResult.OK
            ' Hiding keeps the form and its object available to the caller once the modal call
            ' returns.
            Me.Hide()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written to the object on Cancel, since assignments happen only in the OK
        ' handler.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rules are checked in order and the first failure shows its own message and returns False;
    ''' True comes back only when every rule passes. For example "Con" fails the reserved-name rule
    ''' because the name is lowercased, and "report." fails the ending rule.
    ''' </summary>
    Private Function IsAValidName(ByVal Name As String) As Boolean
        ' RESTRICTIONS
        ' no blank or empty strings
        If Trim(Name) = "" Then
            MessageBox.Show("Name cannot be empty, and cannot contain only spaces." & vbCrLf & vbCrLf & "Please provide a valid name and try again.", "Invalid Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' no use of special characters (/ ? < > \ : * | " ^)
        Dim specialchars() As Char = {Chr(&H2F), Chr(&H3F), Chr(&H3C), Chr(&H3E), _
                                    Chr(&H5C), Chr(&H3A), Chr(&H2A), Chr(&H7C), _
                                    Chr(&H22), Chr(&H5E)}
        ' IndexOfAny gives -1 when none of the characters occur; the loop below joins them with
        ' commas for the message.
        If Name.IndexOfAny(specialchars) >= 0 Then
            Dim str As String = String.Empty
            For i = 0 To specialchars.GetUpperBound(0)
                str = str & specialchars(i)
                If i < specialchars.GetUpperBound(0) Then
                    str += ","
                End If
            Next
            MessageBox.Show("Name cannot contain any of the following characters: " & str & "." & vbCrLf & vbCrLf & "Please provide a valid name and try again.", "Invalid Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' no ending on space or periods
        If Name.EndsWith(" ") Or Name.EndsWith(".") Then
            MessageBox.Show("Name cannot end with a space or a period." & vbCrLf & vbCrLf & "Please provide a valid name and try again.", "Invalid Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' no reserved names (com1-9, lpt1-9, con, nul, and prn)
        Dim reserved() As String = {"com1", "com2", "com3", "com4", "com5", "com6", "com7", "com8", "com9", _
                                    "lpt1", "lpt2", "lpt3", "lpt4", "lpt5", "lpt6", "lpt7", "lpt8", "lpt9", _
                                    "con", "nul", "prn"}
        Dim resflag As Boolean = False
        For i = 0 To reserved.GetUpperBound(0)
            ' Only Name is lowercased because the list entries are already lowercase; matching is
            ' exact, so "com10" or "console" pass.
            If Name.ToLower = reserved(i) Then
                resflag = True
                Exit For
            End If
        Next
        If resflag Then
            Dim str As String = String.Empty
            For i = 0 To reserved.GetUpperBound(0)
                str = str & reserved(i)
                If i < reserved.GetUpperBound(0) Then
                    str = str & ","
                End If
            Next
            MessageBox.Show("Name cannot be any of the following values (or their uppercase equivalents): " & vbCrLf & str & "." & vbCrLf & vbCrLf & "Please provide a valid name and try again.", "Invalid Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' no existing names
        For i = 0 To Me._badnames.Count - 1
            If Me._badnames.Item(i).ToString.ToUpper = Name.ToUpper Then
                MessageBox.Show("The name " & Name & " is already in use.  Please enter some other valid name and try again.", "Name Conflict Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True
    End Function
End Class
