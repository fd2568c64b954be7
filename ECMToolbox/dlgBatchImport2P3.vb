Imports WPF_Controls
Imports WPF_Controls.ctlBatchImport2P3
Imports ECM_Toolbox.Globals

Public Class dlgBatchImport2P3

	Private WithEvents _newAppPgm As ctlBatchImport2P3
	''' <summary>
	''' Passes straight through to the hosted control, which the constructor always creates before
	''' this can be used.
	''' </summary>
	Public Property ImportPath As String
		Get
			Return _newAppPgm.ImportPath
		End Get
		Set(value As String)
			_newAppPgm.ImportPath = value
		End Set
	End Property

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If Globals.Settings.IMPORT_FILE_PATH = "" Then
			' An empty import path falls back to the data file path, and this is written back into
			' the shared settings.
			Globals.Settings.IMPORT_FILE_PATH = Globals.Settings.DATA_FILE_PATH
		End If

		_newAppPgm = New ctlBatchImport2P3()

		_newAppPgm.InternalUse = Globals.App.License.InternalUse
		_newAppPgm.CustomerID = Globals.App.License.CustomerID
		_newAppPgm.DataFilePath = Globals.Settings.DATA_FILE_PATH

		Try
			'Set the default page settings to make sure calculated printer info is correct
			Dim _PD As New System.Drawing.Printing.PrintDocument
			_PD.DefaultPageSettings.PrinterSettings.PrinterName = Globals.Settings.PRINTER

			' PaperSize is in hundredths of an inch, and the longer side always becomes the label
			' width: 150 x 550 gives 5.5 wide by 1.5 high.
			If _PD.DefaultPageSettings.PaperSize.Height > _PD.DefaultPageSettings.PaperSize.Width Then
				_newAppPgm.LabelHeight = _PD.DefaultPageSettings.PaperSize.Width / 100
				_newAppPgm.LabelWidth = _PD.DefaultPageSettings.PaperSize.Height / 100
			Else
				_newAppPgm.LabelWidth = _PD.DefaultPageSettings.PaperSize.Width / 100
				_newAppPgm.LabelHeight = _PD.DefaultPageSettings.PaperSize.Height / 100
			End If

		Catch ex As Exception
			' Falls back to a 5.5 by 1.5 inch label when the printer settings cannot be read.
			_newAppPgm.LabelWidth = "5.5"
			_newAppPgm.LabelHeight = "1.5"
		End Try

		ElementHost1.Child = _newAppPgm
	End Sub

	Private Sub _newAppPgm_CancelEvent() Handles _newAppPgm.CancelEvent
		Me.Close()
	End Sub

	''' <summary>Resets only the width the control found invalid, to the longer paper side as above, or 5.5.</summary>
	Private Sub _newAppPgm_WidthNeeded() Handles _newAppPgm.WidthNeeded
		_newAppPgm.LabelWidth = LabelPaperSide(True, 5.5)
	End Sub

	''' <summary>Resets only the height, to the shorter paper side, or 1.5.</summary>
	Private Sub _newAppPgm_HeightNeeded() Handles _newAppPgm.HeightNeeded
		_newAppPgm.LabelHeight = LabelPaperSide(False, 1.5)
	End Sub
End Class
