' A WPF options panel for label printing that turns check boxes and radio buttons into a bit-flag
' value (LabelOpts) and a barcode source (BarCodeOpts), which callers read along with the size,
' location, symbology and custom-text properties. Each CheckedChanged handler sets or clears one
' flag and keeps related controls enabled or disabled to match. The width and height boxes raise
' WidthNeeded or HeightNeeded when they lose focus holding no usable number, and the OK button
' raises OKEvent so the host can read the properties.
Imports System.Windows.Controls
Imports System.Windows

<CLSCompliant(True)> _
Public Class ctlLabelPrinting
  ''' <summary>
  ''' Values are distinct powers of two so several can be combined; for example Location with
  ''' SerialNumber gives 1 Or 8 = 9.
  ''' </summary>
  Public Enum LabelOptions
    None = 0
    Location = 1
    LabelDate = 2
    FileName = 4
    SerialNumber = 8
    SecondLabel = 16
    BarCodeSecondLabel = 32
    Center = 64
  End Enum

  ''' <summary>
  ''' Records which barcode radio button is selected; unlike LabelOptions these values are
  ''' exclusive.
  ''' </summary>
  Public Enum BarCodeOptions
    None
    LastLine
    FileName
    Custom
  End Enum

  Public Enum BarCodeTypes
    Text
    Code
    Actual
    Off
  End Enum

  Private _labelOptions As LabelOptions
  Private _barCodeOptions As BarCodeOptions
  Private _barCodeType As BarCodeTypes

  Sub New()

    ' This call is required by the designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    For Each Symbology As String In System.Enum.GetNames(GetType(DrawableBarcode.ZALVOLORSymbologies))
      cboSymbology.Items.Add(Symbology)
    Next

    ' An empty enum would leave no selection, so index 0 is only chosen when an item exists.
    If cboSymbology.Items.Count > 0 Then
      cboSymbology.SelectedIndex = 0
    End If
  End Sub

  Private Sub cbLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLocation.Checked, cbLocation.Unchecked
    If cbLocation.IsChecked Then
      ' Or adds the bit and leaves the other flags unchanged; with LabelOpts = 8, checking gives 8
      ' Or 1 = 9.
      LabelOpts = LabelOpts Or LabelOptions.Location
    Else
      ' Xor flips the bit, so it clears Location only when the Checked branch set it first; 9 Xor
      ' 1 = 8.
      LabelOpts = LabelOpts Xor LabelOptions.Location
    End If

    ' The location text can be edited only while its option is checked.
    txtLocation.IsEnabled = cbLocation.IsChecked
  End Sub

  Private Sub cbDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDate.Checked, cbDate.Unchecked
    If cbDate.IsChecked Then
      LabelOpts = LabelOpts Or LabelOptions.LabelDate
    Else
      LabelOpts = LabelOpts Xor LabelOptions.LabelDate
    End If
  End Sub

  Private Sub cbFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFileName.Checked, cbFileName.Unchecked
    If cbFileName.IsChecked Then
      LabelOpts = LabelOpts Or LabelOptions.FileName
    Else
      LabelOpts = LabelOpts Xor LabelOptions.FileName
    End If
  End Sub

  Private Sub cbSerialNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSerialNumber.Checked, cbSerialNumber.Unchecked
    If cbSerialNumber.IsChecked Then
      LabelOpts = LabelOpts Or LabelOptions.SerialNumber
    Else
      LabelOpts = LabelOpts Xor LabelOptions.SerialNumber
    End If
  End Sub

  Private Sub cb2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb2ndLabel.Checked, cb2ndLabel.Unchecked
    If cb2ndLabel.IsChecked Then
      LabelOpts = LabelOpts Or LabelOptions.SecondLabel
    Else
      LabelOpts = LabelOpts Xor LabelOptions.SecondLabel
      ' Unchecking this box runs cbBarcode2ndLabel's handler, which in turn clears
      ' BarCodeSecondLabel.
      cbBarcode2ndLabel.IsChecked = False
    End If

    ' The barcode-on-second-label option is offered only when a barcode source other than None is
    ' chosen and a second label is on.
    If Not rbBarCodeNone.IsChecked AndAlso cb2ndLabel.IsChecked Then
      cbBarcode2ndLabel.IsEnabled = True
    Else
      cbBarcode2ndLabel.IsEnabled = False
    End If
  End Sub

  Private Sub cbBarcode2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBarcode2ndLabel.Checked, cbBarcode2ndLabel.Unchecked
    If cbBarcode2ndLabel.IsChecked Then
      LabelOpts = LabelOpts Or LabelOptions.BarCodeSecondLabel
    Else
      LabelOpts = LabelOpts Xor LabelOptions.BarCodeSecondLabel
    End If
  End Sub

  Private Sub rbBarCodeNone_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeNone.Checked
    BarCodeOpts = BarCodeOptions.None
    ' These null checks let the handler run even when the referenced elements do not exist yet.
    If gbSymbology IsNot Nothing Then
      gbSymbology.IsEnabled = False
    End If
    cbBarcode2ndLabel.IsEnabled = False
    If txtBarCodeCustom IsNot Nothing Then
      txtBarCodeCustom.IsEnabled = False
    End If
  End Sub

  Private Sub rbBarCodeLastLine_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeLastLine.Checked
    BarCodeOpts = BarCodeOptions.LastLine
    If gbSymbology IsNot Nothing Then
      gbSymbology.IsEnabled = True
    End If
    ' IsChecked is a nullable Boolean, so comparing with True treats an indeterminate state as
    ' unchecked.
    If cb2ndLabel.IsChecked = True Then
      cbBarcode2ndLabel.IsEnabled = True
    Else
      cbBarcode2ndLabel.IsEnabled = False
    End If

    If txtBarCodeCustom IsNot Nothing Then
      txtBarCodeCustom.IsEnabled = False
    End If
  End Sub

  Private Sub rbBarCodeFileName_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeFileName.Checked
    BarCodeOpts = BarCodeOptions.FileName
    If gbSymbology IsNot Nothing Then
      gbSymbology.IsEnabled = True
    End If
    If cb2ndLabel.IsChecked = True Then
      cbBarcode2ndLabel.IsEnabled = True
    Else
      cbBarcode2ndLabel.IsEnabled = False
    End If

    If txtBarCodeCustom IsNot Nothing Then
      txtBarCodeCustom.IsEnabled = False
    End If
  End Sub

  Private Sub rbBarCodeCustom_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeCustom.Checked
    BarCodeOpts = BarCodeOptions.Custom
    If gbSymbology IsNot Nothing Then
      gbSymbology.IsEnabled = True
    End If
    If cb2ndLabel.IsChecked = True Then
      cbBarcode2ndLabel.IsEnabled = True
    Else
      cbBarcode2ndLabel.IsEnabled = False
    End If

    ' Custom is the only source that enables the custom barcode text box.
    If txtBarCodeCustom IsNot Nothing Then
      txtBarCodeCustom.IsEnabled = True
    End If
  End Sub

  Public Property Symbology() As DrawableBarcode.ZALVOLORSymbologies
    Get
      ' Combo index i maps to enum value i + 1, so index 0 reads as value 1 and setting value 3
      ' selects index 2.
      Return CType(cboSymbology.SelectedIndex + 1, DrawableBarcode.ZALVOLORSymbologies)
    End Get
    Set(ByVal value As DrawableBarcode.ZALVOLORSymbologies)
      cboSymbology.SelectedIndex = CType(value - 1, Integer)
    End Set
  End Property

  Public Property LabelLocation() As String
    Get
      Return txtLocation.Text
    End Get
    Set(ByVal value As String)
      txtLocation.Text = value
    End Set
  End Property

  Public Property LabelWidth() As Double
    Get
      ' The text is converted on each read, so a non-numeric entry makes the conversion throw
      ' here.
      Return CType(txtWidth.Text, Double)
    End Get
    Set(ByVal value As Double)
      txtWidth.Text = value.ToString
    End Set
  End Property

  Public Property LabelHeight() As Double
    Get
      Return CType(txtHeight.Text, Double)
    End Get
    Set(ByVal value As Double)
      txtHeight.Text = value.ToString
    End Set
  End Property

  Public Property CustomBarCode() As String
    Get
      Return txtBarCodeCustom.Text
    End Get
    Set(ByVal value As String)
      txtBarCodeCustom.Text = value
    End Set
  End Property

  Public Property LabelOpts() As LabelOptions
    Get
      Return _labelOptions
    End Get
    Set(ByVal value As LabelOptions)
      _labelOptions = value
    End Set
  End Property

  Public Property BarCodeOpts() As BarCodeOptions
    Get
      Return _barCodeOptions
    End Get
    Set(ByVal value As BarCodeOptions)
      _barCodeOptions = value
    End Set
  End Property

  Public Property BarCodeType() As BarCodeTypes
    Get
      Return BarCodeTypes.Code
    End Get
    Set(ByVal value As BarCodeTypes)
      _barCodeType = value
    End Set
  End Property

  ''' <summary>
  ''' Raised from the LostFocus handlers below so the host can ask for a valid size.
  ''' </summary>
  Public Event WidthNeeded()

  Public Event HeightNeeded()

  Public Event OKEvent()

  Private Sub txtWidth_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWidth.LostFocus
    Try
      ' Zero is turned into an exception, so empty, non-numeric and zero text all take the same
      ' catch path and raise WidthNeeded.
      If Convert.ToDouble(txtWidth.Text) = 0 Then Throw New Exception
    Catch ex As Exception
      RaiseEvent WidthNeeded()
    End Try
  End Sub

  Private Sub txtHeight_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeight.LostFocus
    Try
      ' As with width, empty, non-numeric and zero text all raise HeightNeeded.
      If Convert.ToDouble(txtHeight.Text) = 0 Then Throw New Exception
    Catch ex As Exception
      RaiseEvent HeightNeeded()
    End Try
  End Sub

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnOk.Click
    ' The control does no checking of its own on OK; the host reads the properties when this event
    ' fires.
    RaiseEvent OKEvent()
  End Sub
End Class
