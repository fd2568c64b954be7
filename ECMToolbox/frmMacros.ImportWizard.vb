Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports ZALVOLOR.MacroObjects

Imports ECM_Objects.Motors.Enums
Imports System.Runtime.InteropServices
Imports System.IO
Imports ZALVOLOR.Graphing
Imports System.Collections.ObjectModel
Imports ZALVOLOR.ECM_Toolbox_Exception_Library
Imports ECM_Objects.Motors
Imports ZALVOLOR.ComPort_IO

Imports ECM_Objects


Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

#Region " Declarations "


#End Region

	''' <summary>
	''' Runs each time the menu opens, so the item reflects whether the graph is running at that
	''' moment.
	''' </summary>
	Private Sub cmLogMsgLevel_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmLogMsgLevel.Popup
		mnuInfoCommAndPolling.Enabled = mtrperfgraph.Graph.Running
	End Sub

#Region " 2.3 Macro Import Functions "

	Public Sub RunECM23ImportAndMacroGenerationWizard(ByRef ImportDirectory As String)
		Dim UserActionRespose As Windows.Forms.DialogResult
		Dim ImportPath As String
		Dim EnabledCustomerIDs As Generic.List(Of String)
		Dim ICM2FileDialogOpen As OpenFileDialog
		Dim ImportFileFilter, ImportFileFilterExt As String


		'store cells to copy here for easy release later.
		ICM2SheetCells = New Hashtable
		TablesSheetCells = New Hashtable

		'stores import macro here
		importmacro = New Macro


		'first, the v2 protocol is the default protocol.  let's find it.
		For Each protoloop As Macro In cboProtocol.Items
			' The match is case-insensitive and can be anywhere in the name. The loop does not
			' exit early, so the last matching item wins. Every item must be a Macro or the loop
			' throws.
			If protoloop.Name.ToLower.IndexOf("v2") >= 0 Or protoloop.Name.ToLower.IndexOf("airkom") >= 0 Then
				v2protocol = protoloop
			End If
		Next



		'inform user of the process.
		'always need to first import the file from the ECM 2.3 program.
		'
		'second, maybe. normally we can fill the form with values and generate the macro.
		'in the cases where we don't have all the info needed, the user will be presented with a form
		'and asked a number of questions.  The user's answers will be stored in the macro.
		'
		'third, we generate the macro, add it to the macro list, name it, provide notes and save
		'the macro to a mac file.
		'
		If Windows.Forms.MessageBox.Show( _
		  "This process will: " & vbCrLf & vbCrLf & _
		  "Step 1: Import an ECM 2.3 motor program file (frequently referred to as an 'ICM2' file), " & vbCrLf & _
		  "Step 2: Ask you some additional questions about the motor application," & vbCrLf & _
		  "Step 3: Create a macro illustrating the commands that should be sent to ZalroLia Digital Serial Interface ECM motors to get them to behave and perform accordingly." & vbCrLf & vbCrLf & _
		  "Let's start by getting the ECM 2.3 motor program file.  Please click Ok, and then you'll be asked to select the file you want to import...", _
		  "Step 1 - ECM 2.3 File Import", _
		  Windows.Forms.MessageBoxButtons.OKCancel, _
		  Windows.Forms.MessageBoxIcon.Information) _
	  = Windows.Forms.DialogResult.Cancel Then Exit Sub

		'get file to import
		'
		ICM2FileDialogOpen = New OpenFileDialog
		With ICM2FileDialogOpen
			EnabledCustomerIDs = New Generic.List(Of String)

			' The list always has at least one entry: the licence's own customer ID, or "*" for
			' internal use.
			If Not Globals.App.License.InternalUse Then
				EnabledCustomerIDs.Add(Globals.App.License.CustomerID)
				For Each EnabledCustomerID As String In Globals.App.RelatedCustomerIDS
					EnabledCustomerIDs.Add(EnabledCustomerID)
				Next
			Else
				EnabledCustomerIDs.Add("*")
			End If


			.CheckFileExists = True
			.CheckPathExists = True
			.Title = "Select ICM2 File To Import"
			.InitialDirectory = ImportDirectory

			'generate dialog filters based on customer relations
			ImportFileFilter = "ICM2 Files ("
			ImportFileFilterExt = ""
			For Each ImportFileFilterCode As String In EnabledCustomerIDs
				ImportFileFilter = ImportFileFilter & "*." & ImportFileFilterCode
				ImportFileFilterExt = ImportFileFilterExt & "*." & ImportFileFilterCode
				' A separator goes after every ID except the last one, and the closing bracket
				' goes after the last. For IDs "A" and "B" the filter is "ICM2 Files (*.A,
				' *.B)|*.A;*.B". For internal use it is "ICM2 Files (*.*)|*.*".
				If EnabledCustomerIDs.Count > 1 And EnabledCustomerIDs.IndexOf(ImportFileFilterCode) < EnabledCustomerIDs.Count - 1 Then
					ImportFileFilter = ImportFileFilter & ", "
					ImportFileFilterExt = ImportFileFilterExt & ";"
				Else
					ImportFileFilter = ImportFileFilter & ")"
				End If
			Next

			'add to filters
			.Filter = ImportFileFilter & "|" & ImportFileFilterExt
		End With

		If ICM2FileDialogOpen.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
		ImportPath = ICM2FileDialogOpen.FileName
		ICM2FileDialogOpen = Nothing
		'store path for reuse
		ImportDirectory = Path.GetDirectoryName(ImportPath)


		' Inspect_data runs only after the file has been read without an exception. Only result 0
		' lets the wizard continue.
		If Import_Data(ImportPath) = True Then
			Select Case Inspect_data()
				Case 0
					'Do nothing.. All good.
				Case 1
					Windows.Forms.MessageBox.Show("Error in loading ICM2 model file. File is an ICM2 file, but is not suitable for use within this process.", _
					 "File Import Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
					Exit Sub
				Case 2
					Windows.Forms.MessageBox.Show("Error detected in data loaded from ICM2 model file. File may be corrupt, or may not be an ICM2 file.", _
					 "File Import Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
					Exit Sub
				Case 3
					Windows.Forms.MessageBox.Show("Unable to load ICM2 model file.  Please try again, being sure to select a valid ICM2 file.", _
					 "File Import Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
					Exit Sub
				Case Else
					Windows.Forms.MessageBox.Show("An undefined error occurred in importing the specified ICM2 model file.  Please try again and be sure to specify a valid ICM2 file.", _
					 "File Import Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
					Exit Sub
			End Select
		Else
			Windows.Forms.MessageBox.Show("An unexpected error occurred in importing the specified ICM2 model file.  Please try again and be sure to specify a valid ICM2 file.", _
			 "File Import Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
			Exit Sub
		End If


		'open form with imported values and ask the user for additional information if required
		If Windows.Forms.MessageBox.Show("File successfully loaded.  Now the system needs to ask you a few questions about the application in which the ECM 2.3 motor is used.  To continue click Ok...", _
		 "Step 2 - Application Information", _
		 Windows.Forms.MessageBoxButtons.OKCancel, _
		 Windows.Forms.MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then Exit Sub

		' ICM2SheetCells is keyed by cell name, so the dialog is seeded from the "F46" entry.
		Dim UserEnters As New dlg23ImportMacroGen(ICM2SheetCells("F46"))

		' Cancel asks for confirmation. Answering No shows the dialog again. Any result other than
		' Cancel moves on.
		Do Until UserEnters.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel
			UserActionRespose = MessageBox.Show("You canceled rather than providing all needed information.  This will abort the macro creation process.  Do you really want to abort this process?", _
			 "Abort?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			If UserActionRespose = Windows.Forms.DialogResult.Yes Then Exit Sub
		Loop

		' Clicking Cancel here and then No still goes on to create the macro.
		If MessageBox.Show("Two steps done, one to go.  Now the system will create the macro.  Next you will see a window asking for information (name, notes, etc.) about this new macro.  To continue click Ok...", _
		  "Step 3 - Macro Creation", _
		  Windows.Forms.MessageBoxButtons.OKCancel, _
		  Windows.Forms.MessageBoxIcon.Information) _
	  <> Windows.Forms.DialogResult.OK Then
			UserActionRespose = MessageBox.Show("You clicked cancel. Do you really want to abort this process?", _
			 "Abort?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			If UserActionRespose = Windows.Forms.DialogResult.Yes Then Exit Sub
		End If


		'make macro
		Select Case MakeMacro(UserEnters.TstatMode, UserEnters.CoolingTap, UserEnters.AdjustFactor, _
		 UserEnters.DelayProfile, UserEnters.Stage1Length, UserEnters.Stage2Length)
			Case 0
				MessageBox.Show("Macro generation aborted.", _
				 "Process Aborted", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			Case 1
				MessageBox.Show("ICM2 data validation failed. Please ensure you are selecting a valid ICM2 file and try again.", _
				 "Data Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			Case 2
				MessageBox.Show("Macro generation failed.  Please contact your ZalroLia representative for assistance.", _
				 "Macro Generation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			Case 5
				'expected. do nothing
			Case Else
				MessageBox.Show("An unexpected error has occurred. Please contact your ZalroLia representative for assistance.", _
				 "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
		End Select

		'all done, save the macro!
		'first give it a default name for the process.
		importmacro.Name = "NewImportedMacro"

		'put macro into edit form and show.
		Dim MacroNameNotes As New frmMacroGroupEdit
		MacroNameNotes.GroupOrMacro = importmacro
		'Place all existing names in a string collection
		Dim AllPropertyNames As New ArrayList
		' Existing names are passed as BadNames so the edit form is given every name already in
		' use.
		For Each Prototype As Macro In Macros
			AllPropertyNames.Add(Prototype.Name)
		Next
		'Specify bad name list
		MacroNameNotes.BadNames = AllPropertyNames

		' The macro is added, the list refilled and the dirty flag set only on OK. The form is
		' disposed either way.
		If MacroNameNotes.ShowDialog = Windows.Forms.DialogResult.OK Then
			'save new macro
			Globals.DirtyFlagMacros = True
			Me.Name = DirectCast(MacroNameNotes.GroupOrMacro, Macro).Name
			Macros.Add(MacroNameNotes.GroupOrMacro)

			'refresh macro list
			FillMacros()
			Listbox1.SelectedItem = MacroNameNotes.GroupOrMacro
		End If
		MacroNameNotes.Close()
		MacroNameNotes.Dispose()

		' Saving to a .mac file is offered only under an internal-use licence.
		If Globals.App.License.InternalUse Then
			If MessageBox.Show("ECM Toolbox Macro created." & vbCrLf & vbCrLf & "Do you also want to save to a .mac file?", _
			"MAC File Save?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

				Dim saveMac As OpenFileDialog = New OpenFileDialog()


				'set the paths to the current working directory.
				saveMac.InitialDirectory = ECM_Objects.Globals.DocumentPath


				'Since this form is used to save the file to a specific name, make
				'backup act more appropriately, we will set "CheckFileExists to False"
				'so that we can assign filename without verifying the file exists.
				saveMac.CheckFileExists = False


				'actually, for the first item we will force CheckPathExists to True
				'too, but as the name is the point we will be changing on this form,
				'we open the path for the user to access.  If this proves to be
				'a problem, we can change it back just as easily.
				saveMac.CheckPathExists = True

				'show the dialog to the user
				saveMac.Filter = "ECM Macro file, (*.mac)|*.mac"
				If saveMac.ShowDialog = Windows.Forms.DialogResult.OK Then
					SaveMacro(saveMac.FileName)
				End If


				saveMac.Dispose()
				saveMac = Nothing

			End If


		End If

		MessageBox.Show("Congratulations.  The import process has been completed successfully.", "Done!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


	End Sub

	''' <summary>
	''' Fills ICM2File from the file. Any exception, including a missing or empty file, returns
	''' False rather than raising.
	''' </summary>
	Private Function Import_Data(ByVal filename As String) As Boolean

		Dim SngCounter As Integer
		Dim TempString As String
		Dim TempStringLoop As String = ""
		Dim t As Integer = 0
		Dim sCellPosInRow As Integer
		Dim bCellsPossiblyNext As Integer
        Dim recordCounter As Integer
        Dim strFile As StreamReader
		Dim LineIn As String
		Dim ICM2FileString() As String = Nothing

		Try
			'read through file. 
			'For each line of the file,
			'- perform text manipulation until we have only a single space between fields
			'- add the cell from the line to the import array, and move on.

			recordCounter = 1
			strFile = File.OpenText(filename)
			Do
				'load current line
				'
				LineIn = strFile.ReadLine
				If LineIn Is Nothing Then Exit Do
				' The upper bound is set to recordCounter, so the array always keeps one spare
				' empty slot past the last line read. For example, with 3 lines the bound is 3,
				' indices 0..2 hold text and index 3 stays Nothing.
				ReDim Preserve ICM2FileString(recordCounter)
				ICM2FileString(recordCounter - 1) = LineIn
				recordCounter = recordCounter + 1
			Loop
			strFile.Close()

			'now that we have the structure, we can go through and load 
			'each line up to the tables.
			
			SngCounter = 0
			' Stops below the upper bound so the spare slot is never read. With 3 lines,
			' SngCounter runs 0, 1, 2. An empty file leaves ICM2FileString as Nothing, so this
			' throws and the function returns False.
			Do While SngCounter < ICM2FileString.GetUpperBound(0)
				' The partly built field is cleared at the start of each line, so characters after
				' the last space of a line are not carried into the next line.
				TempStringLoop = ""
				bCellsPossiblyNext = 0
				'read line
				'
				TempString = ICM2FileString(SngCounter)
				If (SngCounter <= 5) _
				  Or (SngCounter >= 31 And SngCounter <= 37) Then 'from text link to start of tstats to the end of the multriple inputs section
					ReDim Preserve ICM2File(t)
					ICM2File(t) = TempString
					t = t + 1
				Else
					' filter through text line char by char and add it to
					' import array only when a single space appears before
					' a non-space character.
					'read line char by char
					'
					sCellPosInRow = 1
					Do While sCellPosInRow <= Len(TempString)
						'after a space has come by, add char to station name
						'once non-space char shows up again, it is the start
						'of our cell data. resume adding chars until 
						'once again we see a single space followed
						'by an actual character (not a space) again.
						'
						If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TempString, sCellPosInRow), 1) = " " And bCellsPossiblyNext = 1 Then
							'we've tripped for the next cell. store the current one
							'away to the array
							ReDim Preserve ICM2File(t)
							ICM2File(t) = TempStringLoop
							TempStringLoop = ""
							t = t + 1
							bCellsPossiblyNext = 0
						ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TempString, sCellPosInRow), 1) <> " " Then
							'we're adding text to cell
							TempStringLoop = TempStringLoop & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TempString, sCellPosInRow), 1)
							bCellsPossiblyNext = 1
						Else
							'we're in the space before another space
						End If
						sCellPosInRow = sCellPosInRow + 1
					Loop

				End If
				SngCounter = SngCounter + 1
			Loop

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' ICM2File holds the model sheet row by row, as Import_Data keeps it: rows 1 to 6 and 32 to 38
	''' are text lines kept whole, every other row gives eight cells, columns A to H. The cells are
	''' put into ICM2SheetCells under their names ("F46"). Returns 3 when nothing was read, 2 when the
	''' cells do not fill whole rows up to row 98, 1 when the blower mode (F31) is neither airflow (4)
	''' nor torque (5), and 0 when the sheet can be used.
	''' </summary>
	Private Function Inspect_data() As Integer
		If ICM2File Is Nothing Then Return 3
		If ICM2File.Length < 693 Or (ICM2File.Length - 213) Mod 8 <> 0 Then Return 2

		Dim Row As Integer = 7
		Dim Index As Integer = 6
		Do While Index < ICM2File.Length
			If Row = 32 Then
				Index += 7
				Row = 39
			End If
			For Col As Integer = 0 To 7
				ICM2SheetCells(Chr(Asc("A") + Col) & Row) = ICM2File(Index + Col)
			Next
			Index += 8
			Row += 1
		Loop

		If ICM2SheetCells("F31") <> "4" And ICM2SheetCells("F31") <> "5" Then Return 1
		Return 0
	End Function

	''' <summary>
	''' Maps codes "0" to "15" to minutes in uneven steps, for example "7" gives "2.50". The input
	''' must match exactly, so "07" or " 7" gives "Error", and callers must check for that string.
	''' </summary>
	Private Function DelayProfilesPreRunMinutes(ByVal Value As String) As String
		Select Case Value
			Case "0"
				Return "0"
			Case "1"
				Return "0.50"
			Case "2"
				Return "0.75"
			Case "3"
				Return "1.00"
			Case "4"
				Return "1.25"
			Case "5"
				Return "1.50"
			Case "6"
				Return "2.00"
			Case "7"
				Return "2.50"
			Case "8"
				Return "3.00"
			Case "9"
				Return "3.50"
			Case "10"
				Return "4.00"
			Case "11"
				Return "5.00"
			Case "12"
				Return "7.50"
			Case "13"
				Return "10.00"
			Case "14"
				Return "12.50"
			Case "15"
				Return "15.00"
			Case Else
				Return "Error"
		End Select
	End Function

	''' <summary>
	''' Code n gives n / 8 rounded to two places, for example "3" gives 0.375, shown as "0.38". "0"
	''' is not mapped and gives "Error".
	''' </summary>
	Private Function KZoneValue(ByVal Value As String) As String
		Select Case Value
			Case "1"
				Return "0.13"
			Case "2"
				Return "0.25"
			Case "3"
				Return "0.38"
			Case "4"
				Return "0.50"
			Case "5"
				Return "0.63"
			Case "6"
				Return "0.75"
			Case "7"
				Return "0.88"
			Case "8"
				Return "1.00"
			Case "9"
				Return "1.13"
			Case "10"
				Return "1.25"
			Case "11"
				Return "1.38"
			Case "12"
				Return "1.50"
			Case "13"
				Return "1.63"
			Case "14"
				Return "1.75"
			Case "15"
				Return "1.88"
			Case "16"
				Return "2.00"
			Case Else
				Return "Error"
		End Select
	End Function

	''' <summary>
	''' Deactivate "0" returns "0" whatever Value is. Code "0" gives 100 and "1" gives 0. Codes 2-15
	''' give roughly n × 100 / 16, for example "4" gives 25.
	''' </summary>
	Private Function PreRunPercentLevel(ByVal Value As String, ByVal Deactivate As String) As String
		'0 is the test value assigned to the import cell if it is text = "Deactivated" (interestingly,
		' the string in compares never makes it into the routine for what ever reason)
		If Deactivate = "0" Then Return "0"

		Select Case Value
			Case "0"  'no cool needed
				Return "100"
			Case "1"
				Return "0"
			Case "2"
				Return "13"
			Case "3"
				Return "19"
			Case "4"
				Return "25"
			Case "5"
				Return "31"
			Case "6"
				Return "38"
			Case "7"
				Return "44"
			Case "8"
				Return "50"
			Case "9"
				Return "56"
			Case "10"
				Return "63"
			Case "11"
				Return "69"
			Case "12"
				Return "75"
			Case "13"
				Return "82"
			Case "14"
				Return "88"
			Case "15"
				Return "94"
			Case Else
				Return "Error"
		End Select
	End Function

	''' <summary>
	''' Same as PreRunPercentLevel except that code "1" gives 6 instead of 0.
	''' </summary>
	Private Function ShtRunPercentLevel(ByVal Value As String, ByVal Deactivate As String) As String
		'0 is the test value assigned to the import cell if it is text = "Deactivated" (interestingly,
		' the string in compares never makes it into the routine for what ever reason)
		If Deactivate = "0" Then Return "0"

		Select Case Value
			Case "0"  'no cool needed
				Return "100"
			Case "1"
				Return "6"
			Case "2"
				Return "13"
			Case "3"
				Return "19"
			Case "4"
				Return "25"
			Case "5"
				Return "31"
			Case "6"
				Return "38"
			Case "7"
				Return "44"
			Case "8"
				Return "50"
			Case "9"
				Return "56"
			Case "10"
				Return "63"
			Case "11"
				Return "69"
			Case "12"
				Return "75"
			Case "13"
				Return "82"
			Case "14"
				Return "88"
			Case "15"
				Return "94"
			Case Else
				Return "Error"
		End Select

	End Function

#End Region

#Region "Pmw ""C"" Routine Helpers and Counters"

#End Region

End Class
