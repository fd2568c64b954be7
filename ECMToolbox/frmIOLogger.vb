' Hosts a serial-traffic log view as an MDI child and keeps a set of shared logging switches on
' ComPortLogControl.ComPortLogControl in step with this form's menu checks and with saved user
' settings. On Load, settings are upgraded if needed, then each saved switch is copied both to its
' menu item and to the matching shared flag. Each filter menu click flips its check, pushes it to
' that same flag and saves it, so menu, flag and setting stay equal. Callers add lines through
' Log, which drops them while the shared LogEnabled flag is off. Closing is cancelled and passed
' to MainForm.ShowHideSerialLog, so the form instance lives on.
Imports ComPortLogControl

Public Class frmIOLogger
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Attaching to MainForm here means every instance opens inside the main window without the
        ' caller setting MdiParent; UpdateOnTopStatus then runs after InitializeComponent so
        ' TopMost starts from the designer's checked state of the always-on-top item.
        MdiParent = MainForm

        'Add any initialization after the InitializeComponent() call
        UpdateOnTopStatus()

    End Sub


    ''' <summary>
    ''' Entry point for other code to write to the log; MsgClass is passed through unchanged to the
    ''' log control.
    ''' </summary>
    Public Sub Log(ByVal MsgClass As ComPortLogControl.ComPortLogControl.LogClass, ByVal Msg As String)
        ' LogEnabled is read through the type name, so it is one shared switch: turning it off
        ' through EnableLog on any form, or anywhere else, silences this form too, and the message
        ' is dropped rather than buffered.
        If ComPortLogControl.ComPortLogControl.LogEnabled Then
            txtLog.Log(MsgClass, Msg)
        End If
    End Sub

    ''' <summary>
    ''' Thin wrapper over the shared LogEnabled flag; it stores nothing on this form, so reading it
    ''' returns whatever was last set anywhere in the program.
    ''' </summary>
    Public Property EnableLog() As Boolean
        Get
            Return ComPortLogControl.ComPortLogControl.LogEnabled
        End Get
        Set(ByVal value As Boolean)
            ComPortLogControl.ComPortLogControl.LogEnabled = value
        End Set
    End Property

#Region " Menu Options "
    ''' <summary>
    ''' TopMost always mirrors the menu check; it is called both from the constructor and after each
    ''' toggle.
    ''' </summary>
    Private Sub UpdateOnTopStatus()
        TopMost = mnuOptionsAlwaysOnTop.Checked
    End Sub

    ''' <summary>
    ''' Unlike the filter items, this switch is neither saved to My.Settings nor restored in
    ''' frmIOLogger_Load, so each run starts from the shared flag's own default while the menu
    ''' starts from the designer's check.
    ''' </summary>
    Private Sub mnuOptionsOutputQueuedEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsOutputQueuedEvents.Click
        mnuOptionsOutputQueuedEvents.Checked = Not mnuOptionsOutputQueuedEvents.Checked
        ComPortLogControl.ComPortLogControl.OutputQueue = mnuOptionsOutputQueuedEvents.Checked
    End Sub

    ''' <summary>
    ''' The always-on-top choice is also not persisted; a newly built form falls back to the
    ''' designer's checked state.
    ''' </summary>
    Private Sub mnuOptionsAlwaysOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsAlwaysOnTop.Click
        mnuOptionsAlwaysOnTop.Checked = Not mnuOptionsAlwaysOnTop.Checked
        UpdateOnTopStatus()
    End Sub

    ''' <summary>
    ''' Each filter handler follows the same order: flip Checked first, then copy the new Checked
    ''' value to the shared flag and the setting, so all three receive the state after the click
    ''' rather than before it.
    ''' </summary>
    Private Sub mnuOptionsFilterInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterInformation.Click
        mnuOptionsFilterInformation.Checked = Not mnuOptionsFilterInformation.Checked
        ComPortLogControl.ComPortLogControl.Information = mnuOptionsFilterInformation.Checked

        ' Saving on every click keeps the choice even if the program exits without a normal
        ' shutdown; the matching read-back is in frmIOLogger_Load.
        My.Settings.IOCommandInformationEnabled = mnuOptionsFilterInformation.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Sent and Received are separate switches, so either direction of traffic can be filtered on
    ''' its own.
    ''' </summary>
    Private Sub mnuOptionsFilterSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterSent.Click
        mnuOptionsFilterSent.Checked = Not mnuOptionsFilterSent.Checked
        ComPortLogControl.ComPortLogControl.Sent = mnuOptionsFilterSent.Checked

        My.Settings.IOCommandSentEnabled = mnuOptionsFilterSent.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterReceived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterReceived.Click
        mnuOptionsFilterReceived.Checked = Not mnuOptionsFilterReceived.Checked
        ComPortLogControl.ComPortLogControl.Received = mnuOptionsFilterReceived.Checked

        My.Settings.IOCommandReceivedEnabled = mnuOptionsFilterReceived.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterA.Click
        mnuOptionsFilterA.Checked = Not mnuOptionsFilterA.Checked
        ComPortLogControl.ComPortLogControl.A_Command = mnuOptionsFilterA.Checked

        My.Settings.IOCommandAEnabled = mnuOptionsFilterA.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterc.Click
        mnuOptionsFilterc.Checked = Not mnuOptionsFilterc.Checked
        ComPortLogControl.ComPortLogControl.c_Command = mnuOptionsFilterc.Checked

        My.Settings.IOCommandcEnabled = mnuOptionsFilterc.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFiltere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFiltere.Click
        mnuOptionsFiltere.Checked = Not mnuOptionsFiltere.Checked
        ComPortLogControl.ComPortLogControl.e_Command = mnuOptionsFiltere.Checked

        My.Settings.IOCommandeEnabled = mnuOptionsFiltere.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterf.Click
        mnuOptionsFilterf.Checked = Not mnuOptionsFilterf.Checked
        ComPortLogControl.ComPortLogControl.f_Command = mnuOptionsFilterf.Checked

        My.Settings.IOCommandfEnabled = mnuOptionsFilterf.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' This handler and mnuOptionsFilterT_Click drive different flags and settings (smallT_Command
    ''' with IOCommandSmallTEnabled, T_Command with IOCommandTEnabled), so the two letters are
    ''' filtered independently.
    ''' </summary>
    Private Sub mnuOptionsFilterSmallT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterSmallT.Click
        mnuOptionsFilterSmallT.Checked = Not mnuOptionsFilterSmallT.Checked
        ComPortLogControl.ComPortLogControl.smallT_Command = mnuOptionsFilterSmallT.Checked

        My.Settings.IOCommandSmallTEnabled = mnuOptionsFilterSmallT.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterG.Click
        mnuOptionsFilterG.Checked = Not mnuOptionsFilterG.Checked
        ComPortLogControl.ComPortLogControl.G_Command = mnuOptionsFilterG.Checked

        My.Settings.IOCommandGEnabled = mnuOptionsFilterG.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterH.Click
        mnuOptionsFilterH.Checked = Not mnuOptionsFilterH.Checked
        ComPortLogControl.ComPortLogControl.H_Command = mnuOptionsFilterH.Checked

        My.Settings.IOCommandHEnabled = mnuOptionsFilterH.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterJ.Click
        mnuOptionsFilterJ.Checked = Not mnuOptionsFilterJ.Checked
        ComPortLogControl.ComPortLogControl.J_Command = mnuOptionsFilterJ.Checked

        My.Settings.IOCommandJEnabled = mnuOptionsFilterJ.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterN.Click
        mnuOptionsFilterN.Checked = Not mnuOptionsFilterN.Checked
        ComPortLogControl.ComPortLogControl.N_Command = mnuOptionsFilterN.Checked

        My.Settings.IOCommandNEnabled = mnuOptionsFilterN.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterP.Click
        mnuOptionsFilterP.Checked = Not mnuOptionsFilterP.Checked
        ComPortLogControl.ComPortLogControl.P_Command = mnuOptionsFilterP.Checked

        My.Settings.IOCommandPEnabled = mnuOptionsFilterP.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterR.Click
        mnuOptionsFilterR.Checked = Not mnuOptionsFilterR.Checked
        ComPortLogControl.ComPortLogControl.R_Command = mnuOptionsFilterR.Checked

        My.Settings.IOCommandREnabled = mnuOptionsFilterR.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterT.Click
        mnuOptionsFilterT.Checked = Not mnuOptionsFilterT.Checked
        ComPortLogControl.ComPortLogControl.T_Command = mnuOptionsFilterT.Checked

        My.Settings.IOCommandTEnabled = mnuOptionsFilterT.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterW.Click
        mnuOptionsFilterW.Checked = Not mnuOptionsFilterW.Checked
        ComPortLogControl.ComPortLogControl.W_Command = mnuOptionsFilterW.Checked

        My.Settings.IOCommandWEnabled = mnuOptionsFilterW.Checked
        My.Settings.Save()
    End Sub

    Private Sub mnuOptionsFilterX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterX.Click
        mnuOptionsFilterX.Checked = Not mnuOptionsFilterX.Checked
        ComPortLogControl.ComPortLogControl.X_Command = mnuOptionsFilterX.Checked

        My.Settings.IOCommandXEnabled = mnuOptionsFilterX.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' A new filter needs a handler like this one, a user setting, a shared flag and a matching
    ''' pair of lines in frmIOLogger_Load; missing the Load pair means the menu and the flag
    ''' disagree with the saved value after a restart.
    ''' </summary>
    Private Sub mnuOptionsFilterY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsFilterY.Click
        mnuOptionsFilterY.Checked = Not mnuOptionsFilterY.Checked
        ComPortLogControl.ComPortLogControl.Y_Command = mnuOptionsFilterY.Checked

        My.Settings.IOCommandYEnabled = mnuOptionsFilterY.Checked
        My.Settings.Save()
    End Sub

#End Region

#Region " Form Events "
    ''' <summary>
    ''' Cancelling the close keeps this form object, its log text and its menu state alive;
    ''' visibility is left to MainForm.ShowHideSerialLog.
    ''' </summary>
    Private Sub frmIOLogger_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        MainForm.ShowHideSerialLog(True)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Buttons are told apart by their tooltip text, not by index or name, so renaming a tooltip
    ''' changes what the button does.
    ''' </summary>
    Private Sub tbClearCopyOptions_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbClearCopyOptions.ButtonClick
        ' Matching is a lowercase substring test checked in the order clear, clipboard, pause; a
        ' tooltip such as "Clear Log" becomes "clear log", finds "clear" at 0 and clears the view,
        ' and a tooltip matching none of the three does nothing.
        If e.Button.ToolTipText.ToLower.IndexOf("clear") >= 0 Then
            txtLog.Text = ""
        ElseIf e.Button.ToolTipText.ToLower.IndexOf("clipboard") >= 0 Then
            ' Copies the whole current log text as one string; lines dropped while paused or
            ' disabled are not in it.
            Clipboard.SetDataObject(txtLog.Text)
        ElseIf e.Button.ToolTipText.ToLower.IndexOf("pause") >= 0 Then
            ' LogPaused follows the button's Pushed state after the click, so the button's pressed
            ' look and the paused state stay matched.
            If e.Button.Pushed Then
                txtLog.LogPaused = True
            Else
                txtLog.LogPaused = False
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Restores every saved filter so the shared flags match the user's last choices before any
    ''' traffic is shown on this form.
    ''' </summary>
    Private Sub frmIOLogger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Upgrade pulls values saved under an earlier settings store into the current one; it runs
        ' before any filter setting is read, and clearing UpgradeRequired then saving keeps it
        ' from running again on later loads.
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If

        ' Each pair sets the menu check and the shared flag from the same setting, restoring the
        ' equality that the click handlers keep up afterwards.
        mnuOptionsFilterInformation.Checked = My.Settings.IOCommandInformationEnabled
        ComPortLogControl.ComPortLogControl.Information = My.Settings.IOCommandInformationEnabled

        mnuOptionsFilterSent.Checked = My.Settings.IOCommandSentEnabled
        ComPortLogControl.ComPortLogControl.Sent = My.Settings.IOCommandSentEnabled

        mnuOptionsFilterReceived.Checked = My.Settings.IOCommandReceivedEnabled
        ComPortLogControl.ComPortLogControl.Received = My.Settings.IOCommandReceivedEnabled

        mnuOptionsFilterA.Checked = My.Settings.IOCommandAEnabled
        ComPortLogControl.ComPortLogControl.A_Command = My.Settings.IOCommandAEnabled

        mnuOptionsFilterc.Checked = My.Settings.IOCommandcEnabled
        ComPortLogControl.ComPortLogControl.c_Command = My.Settings.IOCommandcEnabled

        mnuOptionsFiltere.Checked = My.Settings.IOCommandeEnabled
        ComPortLogControl.ComPortLogControl.e_Command = My.Settings.IOCommandeEnabled

        mnuOptionsFilterf.Checked = My.Settings.IOCommandfEnabled
        ComPortLogControl.ComPortLogControl.f_Command = My.Settings.IOCommandfEnabled

        mnuOptionsFilterSmallT.Checked = My.Settings.IOCommandSmallTEnabled
        ComPortLogControl.ComPortLogControl.smallT_Command = My.Settings.IOCommandSmallTEnabled

        mnuOptionsFilterG.Checked = My.Settings.IOCommandGEnabled
        ComPortLogControl.ComPortLogControl.G_Command = My.Settings.IOCommandGEnabled

        mnuOptionsFilterH.Checked = My.Settings.IOCommandHEnabled
        ComPortLogControl.ComPortLogControl.H_Command = My.Settings.IOCommandHEnabled

        mnuOptionsFilterJ.Checked = My.Settings.IOCommandJEnabled
        ComPortLogControl.ComPortLogControl.J_Command = My.Settings.IOCommandJEnabled

        mnuOptionsFilterN.Checked = My.Settings.IOCommandNEnabled
        ComPortLogControl.ComPortLogControl.N_Command = My.Settings.IOCommandNEnabled

        mnuOptionsFilterP.Checked = My.Settings.IOCommandPEnabled
        ComPortLogControl.ComPortLogControl.P_Command = My.Settings.IOCommandPEnabled

        mnuOptionsFilterR.Checked = My.Settings.IOCommandREnabled
        ComPortLogControl.ComPortLogControl.R_Command = My.Settings.IOCommandREnabled

        mnuOptionsFilterT.Checked = My.Settings.IOCommandTEnabled
        ComPortLogControl.ComPortLogControl.T_Command = My.Settings.IOCommandTEnabled

        mnuOptionsFilterW.Checked = My.Settings.IOCommandWEnabled
        ComPortLogControl.ComPortLogControl.W_Command = My.Settings.IOCommandWEnabled

        mnuOptionsFilterX.Checked = My.Settings.IOCommandXEnabled
        ComPortLogControl.ComPortLogControl.X_Command = My.Settings.IOCommandXEnabled

        mnuOptionsFilterY.Checked = My.Settings.IOCommandYEnabled
        ' The order of these pairs does not matter, since each touches only its own menu item,
        ' flag and setting.
        ComPortLogControl.ComPortLogControl.Y_Command = My.Settings.IOCommandYEnabled

    End Sub
End Class
