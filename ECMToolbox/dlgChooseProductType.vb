''' <summary>
''' Lets the user pick one product type from a combo box. The constructor presets DialogResult to
''' Cancel, so any close other than the OK button reports Cancel. ValidMotors must be set before the
''' form loads, because the Load handler goes through its keys. For each key marked True, it adds
''' that type's entry from MainForm.MotorTypeDictionary, with Name set as the display member and
''' Type as the value member. The list is then sorted, and the first item is selected when there is
''' at least one.
''' </summary>
Public Class dlgChooseProductType

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#Region " Properties "

    Private dicValidMotors As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean)

    Public Property ValidMotors() As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean)
        Get
            Return dicValidMotors
        End Get
        Set(ByVal Value As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean))
            dicValidMotors = Value
        End Set
    End Property

#End Region  'Properties

#Region " Event Handlers "

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgChooseProductType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboMotorType.ValueMember = "Type"
        cboMotorType.DisplayMember = "Name"

        With MainForm
            For Each mptKey As ECM_Objects.UserMemory.ProductTypes In Me.ValidMotors.Keys
                If Me.ValidMotors.Item(mptKey) Then
                cboMotorType.Items.Add(.MotorTypeDictionary(mptKey))
                End If
            Next

            cboMotorType.Sorted = True
        End With
        If cboMotorType.Items.Count > 0 Then cboMotorType.SelectedIndex = 0
    End Sub

#End Region 'Event Handlers


End Class
