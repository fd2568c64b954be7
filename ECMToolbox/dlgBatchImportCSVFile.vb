' Hosts the WPF CSV batch import control in a Windows Forms dialog through an element host,
' passing it the motor type, customer ID, data file path and the caller's list as both current and
' imported data. The control's save and cancel events become OK and Cancel dialog results.
Imports WPF_Controls
Imports WPF_Controls.ctlBatchImportCSVFile
Imports ECM_Objects.UserMemory

Public Class dlgBatchImportCSVFile

	Private WithEvents _ctlBatchImportCSVFile As ctlBatchImportCSVFile

	Public Sub New(ByVal lstCurrentData As List(Of CSVData), Optional mptMotorType As ProductTypes = ProductTypes.ECM_2P5_3P5)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		_ctlBatchImportCSVFile = New ctlBatchImportCSVFile(mptMotorType)

		_ctlBatchImportCSVFile.CustomerID = Globals.App.License.CustomerID
		_ctlBatchImportCSVFile.DataFilePath = My.MySettings.Default.DATA_FILE_PATH
		_ctlBatchImportCSVFile.CurrentData = lstCurrentData
		_ctlBatchImportCSVFile.ImportedData = lstCurrentData

		Me.ehCtlBatchImportCSVFile.Child = _ctlBatchImportCSVFile

	End Sub


	Private Sub _ctlBatchImportCSVFile_SaveEvent() Handles _ctlBatchImportCSVFile.SaveEvent
		' Hiding instead of closing keeps the form and its hosted control alive, so the caller can
		' still read from them after the dialog returns.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Hide()
	End Sub

	Private Sub _ctlBatchImportCSVFile_CancelEvent() Handles _ctlBatchImportCSVFile.CancelEvent
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Hide()
	End Sub

End Class
