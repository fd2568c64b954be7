Imports System.IO
Imports System.Windows

''' <summary>
''' Settings page for programming: the program, recovery, licence, label and other folders, the label
''' printer, uploading, distributor synchronisation and programming behaviour. Each Visible* property
''' shows or hides its row.
''' </summary>
Public Class SettingsPgms

    ''' <summary>
    ''' Raised from cboPrinter's SelectionChanged handler, so it also fires when code sets
    ''' PrinterName, not only when the user picks a printer. The printer argument is whatever
    ''' PrinterName returns at that moment.
    ''' </summary>
    Public Event LabelPrinter_Changed(ByVal printer As String, ByVal e As EventArgs)
    ''' <summary>
    ''' Fires on every text change in txtRecovery, including each keystroke, each RecoveryPath
    ''' assignment and each Browse fill. The path is passed exactly as typed, without any check that
    ''' it exists.
    ''' </summary>
    Public Event RecoveryFilePath_Changed(ByVal path As String, ByVal e As EventArgs)

    ''' <summary>
    ''' The printer list is filled here from the installed printers. A saved printer that is not
    ''' installed is added later by the PrinterName setter.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cboPrinter.Items.Add(printer)
        Next
    End Sub

    ''' <summary>
    ''' One handler serves every Browse button. Each button's Tag must hold the TextBox it fills,
    ''' otherwise the cast throws.
    ''' </summary>
    Private Sub Browse_Click(sender As Object, e As RoutedEventArgs)
        Dim txt As TextBox = CType(CType(sender, Button).Tag, TextBox)
        Dim fileDialog As New FolderDialogCustom.VistaFolderBrowserDialog
        ' The dialog opens at the current folder only when that folder exists. Otherwise it keeps
        ' its own starting location.
        If Directory.Exists(txt.Text) Then
            fileDialog.SelectedPath = txt.Text
        End If
        ' Only an accepted dialog changes the text box. Cancelling leaves the previous text
        ' untouched.
        If fileDialog.ShowDialog().Value Then
            txt.Text = fileDialog.SelectedPath
            ' A trailing backslash is added so the folder can be joined directly with a file name.
            ' For example, C:\Data becomes C:\Data\. Because Text is assigned twice, txtRecovery
            ' raises RecoveryFilePath_Changed first without the backslash and then with it.
            If Not txt.Text.EndsWith("\") Then
                txt.Text += "\"
            End If
        End If
        fileDialog.Dispose()
    End Sub

    Private Sub txtRecovery_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtRecovery.TextChanged
        RaiseEvent RecoveryFilePath_Changed(txtRecovery.Text, New EventArgs)
    End Sub

    Private Sub cboPrinter_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboPrinter.SelectionChanged
        RaiseEvent LabelPrinter_Changed(PrinterName, New EventArgs)
    End Sub

    ''' <summary>
    ''' The folder properties pass text straight to and from their boxes. They add no backslash and
    ''' check nothing; ValidateInput does the checking.
    ''' </summary>
    Public Property FolderPrograms() As String
        Get
            Return txtPrograms.Text
        End Get
        Set(ByVal value As String)
            txtPrograms.Text = value
        End Set
    End Property

    Public Property RecoveryPath() As String
        Get
            Return txtRecovery.Text
        End Get
        Set(ByVal value As String)
            txtRecovery.Text = value
        End Set
    End Property

    Public Property FolderLicence() As String
        Get
            Return txtLicence.Text
        End Get
        Set(ByVal value As String)
            txtLicence.Text = value
        End Set
    End Property

    Public Property FolderLabel() As String
        Get
            Return txtLabel.Text
        End Get
        Set(ByVal value As String)
            txtLabel.Text = value
        End Set
    End Property

    Public Property FolderProgramsDistributor() As String
        Get
            Return txtDistributor.Text
        End Get
        Set(ByVal value As String)
            txtDistributor.Text = value
        End Set
    End Property

    Public Property FolderCustomError() As String
        Get
            Return txtCustomError.Text
        End Get
        Set(ByVal value As String)
            txtCustomError.Text = value
        End Set
    End Property

    ''' <summary>
    ''' txtFilter is not among the folders that ValidateInput checks, so any text here is accepted.
    ''' </summary>
    Public Property FolderFilter() As String
        Get
            Return txtFilter.Text
        End Get
        Set(ByVal value As String)
            txtFilter.Text = value
        End Set
    End Property

    Public Property FolderLinkMode() As String
        Get
            Return txtLinkMode.Text
        End Get
        Set(ByVal value As String)
            txtLinkMode.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Collapsed removes the row from layout instead of leaving a blank gap. ValidateInput skips
    ''' hidden rows only for the optional folders. The programs and recovery folders are checked
    ''' even when their rows are collapsed.
    ''' </summary>
    Public WriteOnly Property VisibleFolderPrograms() As Boolean
        Set(ByVal value As Boolean)
            rowPrograms.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleRecoveryPath() As Boolean
        Set(ByVal value As Boolean)
            rowRecovery.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleFolderLicence() As Boolean
        Set(ByVal value As Boolean)
            rowLicence.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleFolderLabel() As Boolean
        Set(ByVal value As Boolean)
            rowLabel.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleCustomError() As Boolean
        Set(ByVal value As Boolean)
            rowCustomError.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleFilter() As Boolean
        Set(ByVal value As Boolean)
            rowFilter.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleLinkMode() As Boolean
        Set(ByVal value As Boolean)
            rowLinkMode.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    ''' <summary>
    ''' Only the check box is hidden. UploadToProduction still reads and writes its state.
    ''' </summary>
    Public WriteOnly Property VisibleUpload() As Boolean
        Set(ByVal value As Boolean)
            chkUploadToProduction.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleDistributorProgramming() As Boolean
        Set(ByVal value As Boolean)
            grpDistributorProgramming.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    Public WriteOnly Property VisibleProgrammingBehavior() As Boolean
        Set(ByVal value As Boolean)
            grpProgrammingBehavior.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
    End Property

    ''' <summary>
    ''' IsChecked is a nullable Boolean, and GetValueOrDefault turns an unset or indeterminate state
    ''' into False.
    ''' </summary>
    Public Property ShiftToPrintableArea() As Boolean
        Get
            Return chkShiftToPrintableArea.IsChecked.GetValueOrDefault
        End Get
        Set(ByVal value As Boolean)
            chkShiftToPrintableArea.IsChecked = value
        End Set
    End Property

    Public Property UploadToProduction() As Boolean
        Get
            Return chkUploadToProduction.IsChecked.GetValueOrDefault
        End Get
        Set(ByVal value As Boolean)
            chkUploadToProduction.IsChecked = value
        End Set
    End Property

    Public Property DistributorProgrammingManual() As Boolean
        Get
            Return chkDistributorManual.IsChecked.GetValueOrDefault
        End Get
        Set(ByVal value As Boolean)
            chkDistributorManual.IsChecked = value
        End Set
    End Property

    Public Property DistributorProgrammingSyncAutomatic() As Boolean
        Get
            Return chkDistributorSyncAutomatic.IsChecked.GetValueOrDefault
        End Get
        Set(ByVal value As Boolean)
            chkDistributorSyncAutomatic.IsChecked = value
        End Set
    End Property

    Public Property ProgrammingBehaviorPulseMotor() As Boolean
        Get
            Return chkPulseMotor.IsChecked.GetValueOrDefault
        End Get
        Set(ByVal value As Boolean)
            chkPulseMotor.IsChecked = value
        End Set
    End Property

    ''' <summary>
    ''' The value travels as text. The getter gives "True" or "False". The setter's CBool accepts
    ''' those words or numeric text such as "1", and it throws InvalidCastException on an empty or
    ''' other string.
    ''' </summary>
    Public Property ProgrammingBehaviorAllowReprogram() As String
        Get
            Return CStr(chkAllowReprogram.IsChecked.GetValueOrDefault)
        End Get
        Set(ByVal value As String)
            chkAllowReprogram.IsChecked = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing when no printer is selected.
    ''' </summary>
    Public Property PrinterName() As String
        Get
            Return CStr(cboPrinter.SelectedItem)
        End Get
        Set(ByVal value As String)
            ' A name missing from the list, such as a saved printer that is no longer installed,
            ' is appended so it can still be selected. An empty or Nothing value is never added.
            If Not String.IsNullOrEmpty(value) AndAlso Not cboPrinter.Items.Contains(value) Then
                cboPrinter.Items.Add(value)
            End If
            cboPrinter.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' The getter copies the items into a new array, so changing that array does not change the
    ''' list.
    ''' </summary>
    Public Property DistributorProgrammingFrequencyOptions() As String()
        Get
            Return cboDistributorFrequency.Items.Cast(Of String).ToArray
        End Get
        Set(ByVal value As String())
            ' Clearing the items drops any current selection, so the options must be set before
            ' DistributorProgrammingFrequency. A Nothing array throws in the loop.
            cboDistributorFrequency.Items.Clear()
            For Each s As String In value
                cboDistributorFrequency.Items.Add(s)
            Next
        End Set
    End Property

    Public Property DistributorProgrammingFrequency() As String
        Get
            ' This returns Nothing while no frequency is selected.
            Return CStr(cboDistributorFrequency.SelectedItem)
        End Get
        Set(ByVal value As String)
            cboDistributorFrequency.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' The program and recovery folders must exist, and so must every other folder that is shown
    ''' and filled in. Message gets one line for each folder that does not.
    ''' </summary>
    Public Function ValidateInput(ByRef Message As String) As Boolean
        ' Message is appended to, not replaced. For example, with Message empty and both the
        ' programs and licence folders missing, Message ends up with two lines joined by vbCrLf,
        ' and the function returns False.
        Dim missing As New List(Of String)
        If Not Directory.Exists(FolderPrograms) Then missing.Add("programs")
        If Not Directory.Exists(RecoveryPath) Then missing.Add("recovery file")
        ' Each text box's Parent must be a DockPanel, because its visibility decides whether the
        ' folder is checked; the cast throws otherwise. The dictionary order sets the order of the
        ' message lines.
        Dim others As New Dictionary(Of String, TextBox) From {{"licence", txtLicence}, {"label information", txtLabel},
            {"distributor programs", txtDistributor}, {"custom error", txtCustomError}, {"link mode", txtLinkMode}}
        For Each row As KeyValuePair(Of String, TextBox) In others
            Dim folder As String = row.Value.Text
            ' A blank optional folder counts as valid. Only shown, non-empty folders that do not
            ' exist are reported.
            If CType(row.Value.Parent, DockPanel).Visibility = Visibility.Visible AndAlso folder <> "" AndAlso Not Directory.Exists(folder) Then missing.Add(row.Key)
        Next
        For Each m As String In missing
            ' The separator goes in only when Message already has text, so earlier content from
            ' the caller is kept and no leading blank line appears.
            If Not String.IsNullOrEmpty(Message) Then Message &= vbCrLf
            Message &= "The " & m & " directory specified does not exist.  Please select a valid directory."
        Next
        ' True only when every folder passed, and in that case Message is left unchanged.
        Return missing.Count = 0
    End Function

End Class
