''' <summary>
''' Wraps a WPF product-type chooser hosted in ElementHost1, giving it the application startup path
''' and MainForm's motor-type dictionary. The caller passes the valid-motor map and a motor count
''' through LoadMPTs. A SelectionChanged event closes the dialog with OK, after which
''' SelectedProductType returns the chosen type.
''' </summary>
Public Class dlgChooseMPT
    Private WithEvents _ctlMPT As WPF_Controls.ctlChooseProductType = New WPF_Controls.ctlChooseProductType

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _ctlMPT = New WPF_Controls.ctlChooseProductType()
        _ctlMPT.ApplicationPath = System.Windows.Forms.Application.StartupPath
        _ctlMPT.MotorTypeDictionary = MainForm.MotorTypeDictionary
        ElementHost1.Child = _ctlMPT
    End Sub

      Private Sub ctlMPT_SelectionChanged() Handles _ctlMPT.SelectionChanged
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
      End Sub

    Public Sub LoadMPTs(ByRef dicValidMotors As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean), ByVal intNumberOfMotors As Integer)
        _ctlMPT.LoadMPTs(dicValidMotors, intNumberOfMotors)
    End Sub

    Public ReadOnly Property SelectedProductType() As ECM_Objects.UserMemory.ProductTypes
        Get
            Return _ctlMPT.SelectedProductType.Type
        End Get
    End Property

End Class
