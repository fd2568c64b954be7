' Customer configuration screen for a spa motor's user memory (EE). It shows and edits horsepower
' and programmed voltage, and hosts two profile editors on tabs. ReadFromEE copies memory values
' into the combo boxes while a flag stops the horsepower handler from writing them back. User
' edits write to EE, switch it to motor-test mode and can issue a new GUID. Data file path, chip
' size and the user flag are mirrored to both editors, and an editor receives the memory object
' only when its tab is shown.
Option Explicit On
Option Strict On

Imports ECM_Toolbox_Application
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib

Public Class Customer_Configuration_Spa
#Region "Member Data"
    ''' <summary>
    ''' Cached values for the three forwarding properties below, so they survive even if the editors
    ''' do not exist yet when set.
    ''' </summary>
    Private m_ZALVOLORUser As Boolean = False
    ''' <summary>
    ''' True only while ReadFromEE fills the controls, so the horsepower handler ignores the changes
    ''' it causes.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    Private m_dataFilePath As String = ""
    Private m_SmallChip As Boolean = False
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Outside callers cannot use parameterless construction; instances come through the
    ''' constructor that takes the memory object and application.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal EE As UserMemory, ByVal app As ECMApplication)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.App = app
        Me.EE = EE
    End Sub

#End Region

#Region " Properties "

    Public Property DataFilePath() As String
        Get
            Return m_dataFilePath
        End Get
        Set(ByVal value As String)
            m_dataFilePath = value
            ' Each setter stores the value, then pushes it to whichever editors are already
            ' created.
            If Ctl_Profile_Editor3 IsNot Nothing Then
                Ctl_Profile_Editor3.DataFilePath = value
            End If
            If Ctl_Profile_Editor4 IsNot Nothing Then
                Ctl_Profile_Editor4.DataFilePath = value
            End If
        End Set
    End Property
    Public Property ZALVOLORUser() As Boolean
        Get
            Return m_ZALVOLORUser
        End Get
        Set(ByVal value As Boolean)
            m_ZALVOLORUser = value
            If Ctl_Profile_Editor3 IsNot Nothing Then
                Ctl_Profile_Editor3.ZALVOLORUser = value
            End If
            If Ctl_Profile_Editor4 IsNot Nothing Then
                Ctl_Profile_Editor4.ZALVOLORUser = value
            End If
        End Set
    End Property
    Public Property SmallChip() As Boolean
        Get
            Return m_SmallChip
        End Get
        Set(ByVal value As Boolean)
            m_SmallChip = value
            If Ctl_Profile_Editor3 IsNot Nothing Then
                Ctl_Profile_Editor3.SmallChip = value
            End If
            If Ctl_Profile_Editor4 IsNot Nothing Then
                Ctl_Profile_Editor4.SmallChip = value
            End If
        End Set
    End Property

#End Region

#Region " Other Control-Specific Functions "
    Public Overrides Sub DisableInteraction()

        cboHP.Enabled = False
        cboPgmVolts.Enabled = False
        Ctl_Profile_Editor3.DisableInteraction()
        Ctl_Profile_Editor4.DisableInteraction()
        txtHelp.Enabled = False

    End Sub

    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = CType(5, UserMemory.OperatingMode))

        'It is a precautionary measure to ensure that a mismatch between input on a screen and the EE file loaded
        '  are not mismatched.

        'Initialize variables.  The GUID auto update flag is suspended while the display is refreshed.
        Dim bolGUIDAutoUpdateAllowed As Boolean

        ' Save the caller's GUID auto-update setting, turn it off for the refresh, and restore it
        ' afterward, so redrawing cannot change the memory's GUID.
        If Not (EE Is Nothing) Then
            bolGUIDAutoUpdateAllowed = EE.GUIDAutoUpdateAllowed
            EE.GUIDAutoUpdateAllowed = False
        End If

        UpdateTabDisplay()

        If Not (EE Is Nothing) Then
            EE.GUIDAutoUpdateAllowed = bolGUIDAutoUpdateAllowed
        End If

    End Sub

    Private Sub cboHP_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged

        ' Values loaded from memory are already in EE, so re-saving them and issuing a new GUID is
        ' skipped.
        If ReadingFromEE Then Exit Sub
        ' Only the "1.8" entry maps to a horsepower value; other text leaves Horsepower unchanged,
        ' but the mode and GUID below are still updated.
        Select Case cboHP.Text
            Case "1.8"
                EE.Horsepower = UserMemory.HP.THREEQ_G_B
        End Select
        EE.OpMode = UserMemory.OperatingMode.MOTOR_TEST
        ' A new GUID is issued on every user change here, without the auto-update check used for
        ' voltage.
        EE.GUID_ee = System.Guid.NewGuid()
    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        EE.ProgramExpectedVoltage = cboPgmVolts.Text
        EE.OpMode = UserMemory.OperatingMode.MOTOR_TEST
        ' A new GUID is issued only while auto-update is allowed, so a change made during
        ' ReadFromEE or a refresh keeps the current GUID.
        If EE.GUIDAutoUpdateAllowed = True Then EE.GUID_ee = System.Guid.NewGuid()
    End Sub

    Private Sub Customer_Configuration_Spa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateTabDisplay()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        UpdateTabDisplay()
    End Sub

    ''' <summary>
    ''' Gives EE only to the profile editor on the selected tab. Load and every tab switch call
    ''' this, so an editor is bound when first shown.
    ''' </summary>
    Private Sub UpdateTabDisplay()

        If EE IsNot Nothing Then
            Dim tabSelected As TabPage = TabControl1.SelectedTab
            For Each ctl As Control In tabSelected.Controls
                ' Matches on exact type and control name; Exit For stops after the first editor
                ' found on the tab.
                If ctl.GetType() Is GetType(Ctl_Profile_Editor) And ctl.Name = "Ctl_Profile_Editor3" Then
                    Ctl_Profile_Editor3.EE = CType(EE, UserMemorySpa)
                    Exit For
                ElseIf ctl.GetType() Is GetType(Ctl_Profile_Editor) And ctl.Name = "Ctl_Profile_Editor4" Then
                    Ctl_Profile_Editor4.EE = CType(EE, UserMemorySpa)
                    Exit For
                End If
            Next
        End If

    End Sub

#End Region

#Region " Base CustomerConfiguration "
    ''' <summary>
    ''' Fills the combo boxes from EE with GUID auto-update off and ReadingFromEE on, then turns
    ''' both back.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()

        Dim i As Integer
        Try
            ' Set the suppress event since all we are doing is dumping in EE values.
            EE.GUIDAutoUpdateAllowed = False
            ReadingFromEE = True

            ' Profiles and motor data are retrieved from EE read during serial connection. Therefore,
            ' during EE read from serial connection, it OK to change toolbox objects to MOTOR_TEST mode.
            If EE.Serial_Input_Mode_Allowed = True Then
                EE.OpMode = UserMemory.OperatingMode.MOTOR_TEST
            End If
            'Motor Voltage
            For i = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items.Item(i).ToString.ToLower.IndexOf(EE.ProgramExpectedVoltage.ToString.ToLower) <> -1 Then
                    Exit For
                End If
            Next
            ' If nothing matched, the loop leaves i equal to Items.Count. It becomes -1 so the
            ' combo shows no selection instead of an out-of-range index.
            If i > cboPgmVolts.Items.Count - 1 Then i = -1
            cboPgmVolts.SelectedIndex = i

            ' Both listed horsepower values display as "1.8"; any other value leaves the combo
            ' text as it was.
            Select Case EE.Horsepower
                Case UserMemory.HP.HALF_G_B
                    cboHP.Text = "1.8"

                Case UserMemory.HP.THREEQ_G_B
                    cboHP.Text = "1.8"

            End Select

            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True

        Catch ex As Exception
            ' Any failure is rethrown as CustomerConfigException, with the original exception kept
            ' as the inner exception.
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try

    End Sub
#End Region

#Region " Help/Tab Focus Section "
    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        ' The help box shows the same text as the focused control's tooltip.
        txtHelp.Text = Me.ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = Me.ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    Private Sub tabPre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPre.GotFocus
        txtHelp.Text = Me.ToolTip1.GetToolTip(tabPre)
    End Sub

    Private Sub tabCust_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCust.GotFocus
        txtHelp.Text = Me.ToolTip1.GetToolTip(tabCust)
    End Sub
#End Region

    ''' <summary>
    ''' Write-only pass-throughs that let the host set the motor label and picture without exposing
    ''' the controls.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As Image)
            PictureBox1.Image = value
        End Set
    End Property
End Class
