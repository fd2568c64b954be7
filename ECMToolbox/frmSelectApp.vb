''' <summary>
''' Lets the user choose which tool to open and reports that choice to the code that showed the
''' form. On load, the combo box gets extra entries according to the permission flags in
''' Globals.App. Picking an entry records the matching mState and closes the form. The caller then
''' reads menuSelection and DoNotShow.
''' </summary>
Public Class frmSelectApp

    Private _menuItem As Integer
    Private _donotshow As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' This stays Cancel unless a known entry is picked, so closing the form any other way
        ' reports Cancel.
        _menuItem = mState.Cancel
    End Sub

    Public Enum mState
        Cancel = 0
        MotorSelection = 1
        OpenMacroEditor = 2
        OpenNewMotorApplication = 3
        OpenExistingMotorProgram = 4
        OpenNewAirflow = 5
        OpenExistingAirflow = 6
    End Enum

    Public ReadOnly Property menuSelection() As mState
        Get

            Return CType(_menuItem, mState)

        End Get

    End Property

    Public ReadOnly Property DoNotShow() As Boolean
        Get
            Return _donotshow
        End Get
    End Property

    Private Sub chkDoNotShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoNotShow.CheckedChanged

        _donotshow = chkDoNotShow.Checked

    End Sub

    Private Sub frmSelectApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Index 0 is set before the permission-dependent entries are added, so it selects an entry
        ' already in the list. That entry's text must not match any case in
        ' cboSelectApp_SelectedIndexChanged, or the form would close while loading.
        cboSelectApp.SelectedIndex = 0

        If Globals.App.AllowAirflowFunctions Then
            cboSelectApp.Items.Add("Airflow(New Session)")
            cboSelectApp.Items.Add("Airflow Open Session")
        End If

        If Globals.App.AllowGroupAndMacroFunctions Then
            cboSelectApp.Items.Add("Open Macro/Group Editor")
        End If

        If Globals.App.AllowApplicationAndProgramFunctions Then
            cboSelectApp.Items.Add("New Motor Program (New Application)")
            cboSelectApp.Items.Add("Open Motor Program")
        End If
    End Sub

    Private Sub cboSelectApp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectApp.SelectedIndexChanged
        ' The match is on the displayed text, so each case must equal a string added in
        ' frmSelectApp_Load exactly. Any other text leaves the selection unchanged and the form
        ' open.
        Select Case cboSelectApp.Text
            Case "Airflow(New Session)"
                _menuItem = mState.OpenNewAirflow
                Me.Close()
            Case "Airflow Open Session"
                _menuItem = mState.OpenExistingAirflow
                Me.Close()
            Case "Open Macro/Group Editor"
                _menuItem = mState.OpenMacroEditor
                Me.Close()
            Case "New Motor Program (New Application)"
                _menuItem = mState.OpenNewMotorApplication
                Me.Close()
            Case "Open Motor Program"
                _menuItem = mState.OpenExistingMotorProgram
                Me.Close()
        End Select
    End Sub
End Class
