' A WinForms user control for editing per-tap settings held in a UserMemoryXterior object: on and
' off slew time, demand (speed in RPM or torque), and rotation direction, shown in a grid with a
' demand chart beside it. Assigning the EE property loads the object into the combos through
' ReadFromEE, then rebuilds the grid and tap list. A grid edit is checked in ValidateEdit, which
' only raises dirty flags. AfterEdit then writes the flagged rows back and redraws from the
' object, so the grid always shows values after their round trip through the object's conversions.
' The ReadingFromEE flag stops the combo handlers from writing back while values are being loaded.
#Region " Option Statements "

Option Strict On
Option Explicit On
Option Infer Off

#End Region

#Region " Imports Statements "

'.NET namespaces
Imports System.ComponentModel

Imports C1.Win.C1Chart

Imports System.Runtime.InteropServices
Imports Motors.LicenseManager
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Toolbox_Application


#End Region


Partial Public Class Ctl_Configure_DiscreteSignal_142R
	Inherits System.Windows.Forms.UserControl

#Region " Member Variables "

       ''' <summary>
       ''' Object that every grid value is read from and written into. Initialize creates a default
       ''' instance, and the EE property replaces it with a caller's instance.
       ''' </summary>
       Private WithEvents m_EE As UserMemoryXterior

	''' <summary>
	''' Row indices of tapsgrid. Several methods also use the literals 1 to 4 for these rows (3 is
	''' the demand row, 4 is rotation), so the two must stay in step.
	''' </summary>
	Private Enum GridRows
		Hdr = 0
		OnSlew = 1
		OffSlew = 2
		Speed = 3
		RotDir = 4
		Footer = 5
	End Enum

	''' <summary>
	''' Column indices of tapsgrid. The write and display loops map a column to a tap by subtracting
	''' one, so column T0 (1) is tap value 0 and T8 (9) is tap value 8.
	''' </summary>
	Private Enum GridCols
		Hdr = 0
		T0 = 1
		T1 = 2
		T2 = 3
		T3 = 4
		T4 = 5
           T5 = 6
           T6 = 7
           T7 = 8
		T8 = 9
		Footer = 10
	End Enum

	''' <summary>
	''' Demand display format with at most two decimals: 750.456 shows as "750.46" and 100.0 shows
	''' as "100".
	''' </summary>
	Private Const SP_FORMAT As String = "0.##"

	Private Const MinSpeed As Single = 200
	Private Const MaxSpeed As Single = 1200
	''' <summary>
	''' MaxSpeedForMotor picks this value over MaxSpeed when the object's speed range is Bipolar.
	''' </summary>
	Private Const MaxSpeedForHSMotor As Single = 1800
	Private MinSpeedDifference As Double = 0.004
	Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
	''' <summary>
	''' Backing field for ZALVOLORUser. It decides whether the two slew rows are visible.
	''' </summary>
	Private m_ZALVOLORUser As Boolean = False
	''' <summary>
	''' True only inside ReadFromEE. The combo handlers and the three Write methods check it so that
	''' setting the combos during a load doesn't write back into the object.
	''' </summary>
	Private ReadingFromEE As Boolean = False
	Private EnableUIUpdates As Boolean
	''' <summary>
	''' Dirty flags raised by tapsgrid_ValidateEdit. tapsgrid_AfterEdit clears each one once its
	''' write method has run.
	''' </summary>
	Private SpeedUpdated As Boolean = False
       Private SlewUpdated As Boolean = False
       Private RotDirUpdated As Boolean = False
	''' <summary>
	''' Tap count parsed from cboNumTaps. UpdateUserInterface and UpdateChart use it to decide which
	''' taps are active. The write methods re-parse the combo text into a local variable of the same
	''' name instead.
	''' </summary>
	Private numtaps As Integer = 0
       Private UIInitialized As Boolean = False
	Private InitMMap As Boolean = True
	''' <summary>
	''' Once DisableInteraction sets this, UpdateAvailableTaps keeps cboNumTaps disabled. Nothing in
	''' this class clears it.
	''' </summary>
	Private _interactionDisabled As Boolean = False
       ''' <summary>
       ''' Regulation mode used to validate and convert edited demands. It starts as SP0, ReadFromEE
       ''' reloads it from the object, and ChangeControlMode changes it.
       ''' </summary>
       Private regMode As UserMemory.RegulationMode = UserMemory.RegulationMode.SP0
#End Region

#Region " SubsAndFuncs "

	''' <summary>
	''' InitializeComponent must run first because Initialize touches tapsgrid and the combos.
	''' Initialize gives the control a default object, so the grid is usable before EE is assigned.
	''' </summary>
	Public Sub New()
		MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           'Add any initialization after the InitializeComponent() call
           Initialize()
       End Sub

#End Region

#Region " Properties "

       ''' <summary>
       ''' Setting Nothing is ignored and keeps the current object. Otherwise the order matters:
       ''' defaults first (only if not yet applied), then ReadFromEE sets regMode and the combos,
       ''' then the grid and the tap list are rebuilt from the new object.
       ''' </summary>
       Public Property EE() As UserMemoryXterior
           Get
               Return m_EE
           End Get
           Set(ByVal Value As UserMemoryXterior)
               If Value IsNot Nothing Then
                   m_EE = Value
               Else
                   Exit Property
               End If

               If UIInitialized = False Then
                   SetUIDefaults()
               End If

               ReadFromEE()
               UpdateUserInterface()
               UpdateAvailableTaps()
           End Set
       End Property

	''' <summary>
	''' The setter redraws at once so the slew rows appear or disappear.
	''' </summary>
	Public Property ZALVOLORUser() As Boolean
		Get
			Return m_ZALVOLORUser
		End Get
		Set(ByVal Value As Boolean)
			m_ZALVOLORUser = Value
			UpdateUserInterface()
		End Set
	End Property

	''' <summary>
	''' Stores into InitMMap. ReadFromEE sets this back to False after each load.
	''' </summary>
	Public WriteOnly Property BlankMap() As Boolean
		Set(ByVal Value As Boolean)
			InitMMap = Value
		End Set
	End Property

	''' <summary>
	''' Returns 1800 for a Bipolar speed range and 1200 otherwise. ConfigureChart uses it as the
	''' Y-axis maximum in speed mode.
	''' </summary>
	Private Function MaxSpeedForMotor() As Single
		If (m_EE.SpeedRange = UserMemory.Speed_Range.Bipolar) Then
			Return MaxSpeedForHSMotor
		Else
			Return MaxSpeed
		End If
	End Function

#End Region

#Region " Public Methods "

	''' <summary>
	''' Returns early when the mode is unchanged, to skip a full grid rebuild. Only regMode changes
	''' here; the row header and displayed values are chosen from m_EE.RegMode, which this method
	''' doesn't set.
	''' </summary>
	Public Sub ChangeControlMode(ByVal controlMode As UserMemory.RegulationMode)
		'if it's already the same, there's nothing to do
		If controlMode = regMode Then
			Exit Sub
		End If

		regMode = controlMode

		UpdateUserInterface()
	End Sub

	''' <summary>
	''' The units argument isn't read. The redraw picks up the units from m_EE.DemandUnits.
	''' </summary>
	Public Sub ChangeTorqueUnits(ByVal units As UserMemory.UnitsType)
		UpdateUserInterface()
	End Sub

	''' <summary>
	''' Locks both combos and grid editing. The flag also keeps cboNumTaps disabled across later
	''' calls to UpdateAvailableTaps.
	''' </summary>
	Public Sub DisableInteraction()
		_interactionDisabled = True
		Me.cboInputVoltage.Enabled = False
		Me.cboNumTaps.Enabled = False
		Me.tapsgrid.AllowEditing = False
	End Sub

#End Region

#Region " ControlEventCodedHandlers "

	''' <summary>
	''' Index 1 means 12 V; any other index, including -1 for no selection, means 24 V. The tap list
	''' is rebuilt before the grid because the choice of tap counts depends on the voltage. This
	''' handler also runs when ReadFromEE or SetUIDefaults set SelectedIndex, which writes the same
	''' voltage back.
	''' </summary>
	Private Sub cboInputVoltage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputVoltage.SelectedIndexChanged

		If cboInputVoltage.SelectedIndex = 1 Then
               m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt
           Else
               m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._24_Volt
           End If

           UpdateAvailableTaps()

           UpdateUserInterface()
	End Sub

	''' <summary>
	''' Text that isn't numeric leaves numtaps unchanged. Outside a load, the slews and demands are
	''' rewritten so that taps that just became inactive get their demand set to 0 and their slews
	''' reset to defaults.
	''' </summary>
	Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
		If IsNumeric(cboNumTaps.Text) Then
			numtaps = Convert.ToInt16(cboNumTaps.Text)
		End If

		UpdateUserInterface()
		If ReadingFromEE = False Then WriteSlewsToEE() : WriteDemandsToEE()
	End Sub

	''' <summary>
	''' Reads the editor's text, which has not yet been committed to the cell. Cells outside rows 0
	''' to 4 or columns 0 to 9 pass without checks.
	''' </summary>
	Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
		Dim displayText As String = tapsgrid.Editor.Text
		Dim changedTap As UserMemory.Tap
		Dim row As Integer = e.Row
		Dim col As Integer = e.Col

		If row < 0 Or row > 4 Or col < 0 Or col > 9 Then
			e.Cancel = False
			Exit Sub
		End If

           ' The column-to-tap mapping mirrors the columns UpdateUserInterface shows for each
           ' layout. A column with no matching case leaves changedTap at its default value of
           ' zero. changedTap is used only by the speed-mode call to UpdateSpeedRange.
           If m_EE.ProgramExpectedVoltage(True, "").StartsWith("460") Then
               If m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt Then
                   Select Case col
                       Case 1
                           changedTap = UserMemory.Tap.Off
                   End Select
               Else
                   Select Case col
                       Case 2
                           changedTap = UserMemory.Tap.Tap1
                       Case 3
                           changedTap = UserMemory.Tap.Tap2
                       Case 4
                           changedTap = UserMemory.Tap.Tap3
                       Case 5
                           changedTap = UserMemory.Tap.Tap4
                       Case 6
                           changedTap = UserMemory.Tap.Tap5
                       Case 7
                           changedTap = UserMemory.Tap.Tap6
                       Case 8
                           changedTap = UserMemory.Tap.Tap7
                   End Select
               End If
           Else
               If m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt Then
                   Select Case col
                       Case 1
                           changedTap = UserMemory.Tap.Off
                       Case 7
                           changedTap = UserMemory.Tap.Tap6
                       Case 8
                           changedTap = UserMemory.Tap.Tap7
                       Case 9
                           changedTap = UserMemory.Tap.Tap8
                   End Select
               Else
                   Select Case col
                       Case 2
                           changedTap = UserMemory.Tap.Tap1
                       Case 3
                           changedTap = UserMemory.Tap.Tap2
                       Case 4
                           changedTap = UserMemory.Tap.Tap3
                       Case 5
                           changedTap = UserMemory.Tap.Tap4
                       Case 6
                           changedTap = UserMemory.Tap.Tap5
                   End Select
               End If
           End If

		' Only the demand row is validated. Slew and rotation edits come from combo lists, so they
		' just mark their row dirty.
		Select Case row
			Case 3
                   ' Cancelling here rejects the edit, so AfterEdit does not write a bad value.
                   If Not IsNumeric(displayText) Then
                       MsgBox("Speed must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                       e.Cancel = True
                       Exit Select
                   End If

                   Dim val As Double = Double.Parse(displayText)

				'all validation should be done in the regulation mode that the user has selected
				If (Me.regMode = UserMemory.RegulationMode.SP0) Then
                       ' The upper RPM limit is what the object reports for the byte value 255.
                       ' For example, if that comes out as 1200 RPM, then entering 1500 is
                       ' rejected and 900 is accepted.
                       Dim maxRpm As Integer = m_EE.SpeedInRPM(255, 22)
					If val < 0 OrElse val > maxRpm Then
						MsgBox(String.Format("Demand must be between {0} and {1} RPM", 0, maxRpm), MsgBoxStyle.OkOnly, "Input Error")
						e.Cancel = True
						Exit Select
					End If

                       ' Passes both the new value and the tap's current demand, as TapDemand
                       ' reads it, before any write.
                       m_EE.UpdateSpeedRange(Convert.ToDouble(displayText), TapDemand(changedTap))
				Else
					' In torque mode the entry is converted to a byte demand, and the check is on
					' that result. The message's upper limit is 100 for percent units, or the
					' torque that byte 255 stands for.
					Dim demand As Int16 = m_EE.ProperDemandInByte(val)
					If demand < 0 OrElse demand > 255 Then
                           Dim maxTorque As Double
                           Dim tapUnits As String
                           Select Case m_EE.DemandUnits
                               Case UserMemory.UnitsType.Percent
                                   maxTorque = 100
                                   tapUnits = "%"
                               Case Else
                                   maxTorque = m_EE.DemandInTorqueUnits(255)
                                   tapUnits = "oz-ft"
                           End Select

                           MsgBox(String.Format("Demand must be between {0} and {1} {2}", 0, maxTorque, tapUnits), MsgBoxStyle.OkOnly, "Input Error")
                           e.Cancel = True
                           Exit Select
                       End If
				End If

                   ' Normalises the text that will be committed, for example "750.456" becomes
                   ' "750.46". This line is not reached when the edit was cancelled, because the
                   ' branches above exit the Select first.
                   tapsgrid.Editor.Text = Format$(Convert.ToSingle(displayText), SP_FORMAT)

                   SpeedUpdated = True
               Case 4
                   RotDirUpdated = True
               Case 1   'ON SLEW
                   SlewUpdated = True
               Case 2    'OFF SLEW
                   SlewUpdated = True
           End Select
       End Sub

       Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
           If SpeedUpdated Then
               WriteDemandsToEE()
               SpeedUpdated = False
           End If

           If RotDirUpdated Then
               WriteRotationDirectionToEE()
               RotDirUpdated = False
           End If

           If SlewUpdated Then
               WriteSlewsToEE()
               SlewUpdated = False
           End If

           UpdateUserInterface()
       End Sub
#End Region

#Region " UI Handling "

       ''' <summary>
       ''' The ComboList belongs to the shared "MyList" style, not to the cell, so setting it
       ''' changes the list for every cell that uses this style. Both slew rows pass the same list.
       ''' </summary>
       Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
           ' Create or retrieve the style to use:
           Dim cs As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList")
           cs.ComboList = list
           ' Assign it to a range of cells
           Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
           cr.Style = cs
       End Sub

       ''' <summary>
       ''' Uses its own style, "MyList2", so the rotation list doesn't replace the slew list held on
       ''' "MyList".
       ''' </summary>
       Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
           ' Create or retrieve the style to use:
           Dim cs As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList2")
           cs.ComboList = list
           ' Assign it to a range of cells
           Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
           cr.Style = cs
       End Sub

       Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
           Dim cs As C1.Win.C1FlexGrid.CellStyle
           cs = tapsgrid.Styles("Normal")
           Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
           cr.Style = cs
       End Sub

       Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
           Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
           cr.Style = tapsgrid.Styles("Locked")
       End Sub

       Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
           Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
           cr.Style = tapsgrid.Styles("Normal")
       End Sub

	''' <summary>
	''' Creates the three named styles that the cell helpers look up: "Locked" (a copy of Normal
	''' with a LightSteelBlue background), "MyList" and "MyList2". The UIInitialized guard in EE
	''' keeps this from running twice. It also forces the object's speed range to SingleTone.
	''' ReadingFromEE is False here, so any combo handler this raises will write to m_EE.
	''' </summary>
	Private Sub SetUIDefaults()
		Dim cs As C1.Win.C1FlexGrid.CellStyle

		EnableUIUpdates = False
		cs = tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal"))
		cs.BackColor = System.Drawing.Color.LightSteelBlue
		cs = tapsgrid.Styles.Add("MyList")
		cs = tapsgrid.Styles.Add("MyList2")
		EnableUIUpdates = True

           m_EE.SpeedRange = UserMemory.Speed_Range.SingleTone

           ' A 460 expected voltage always selects index 0. Otherwise the 12 V entry is chosen
           ' only if the combo has a second item.
           If m_EE.ProgramExpectedVoltage(True, "").StartsWith("460") Then
               cboInputVoltage.SelectedIndex = 0
           Else
               Select Case m_EE.ProgramExpectedInputVoltage
                   Case UserMemory.Ctl_Voltage_Level._12_Volt
                       If cboInputVoltage.Items.Count > 1 Then cboInputVoltage.SelectedIndex = 1
                   Case UserMemory.Ctl_Voltage_Level._24_Volt
                       cboInputVoltage.SelectedIndex = 0
               End Select
           End If

           ' Shows the object's stored tap count before the grid is built.
           cboNumTaps.Text = Convert.ToString(m_EE.Taps)

           UIInitialized = True

		UpdateUserInterface()
		UpdateAvailableTaps()
	End Sub


#End Region

#Region " Helper Classes "


	''' <summary>
	''' Throws ArgumentOutOfRangeException for a value that isn't a defined UserMemory.Tap. A
	''' defined value returns without any other effect.
	''' </summary>
	Private Sub ClearEETapSpecificSettings(ByVal tapnum As UserMemory.Tap)
		If Not [Enum].IsDefined(GetType(UserMemory.Tap), tapnum) Then Throw New ArgumentOutOfRangeException("tapnum")
	End Sub

	''' <summary>
	''' Inverse of GetSlewTime, using exact Single comparison. A cell holding "25.9" goes through
	''' CSng to 25.9F and matches T26. Any value not listed, including the 0 used for non-numeric
	''' cells and 191.7, falls through to T3818.
	''' </summary>
	Private Function GetSlewRate(ByVal SlewTime As Single) As UserMemory.Slew_Rate
		Select Case SlewTime
			Case 3.8F : Return UserMemory.Slew_Rate.T3_5
			Case 13.0F : Return UserMemory.Slew_Rate.T13
			Case 25.9F : Return UserMemory.Slew_Rate.T26
			Case 35.5F : Return UserMemory.Slew_Rate.T328
			Case 45.6F : Return UserMemory.Slew_Rate.T456
			Case 53.2F : Return UserMemory.Slew_Rate.T656
			Case 59.9F : Return UserMemory.Slew_Rate.T812
			Case 68.5F : Return UserMemory.Slew_Rate.T1000
			Case 79.9F : Return UserMemory.Slew_Rate.T1263
			Case 87.1F : Return UserMemory.Slew_Rate.T1411
			Case 95.8F : Return UserMemory.Slew_Rate.T1563
			Case 106.5F : Return UserMemory.Slew_Rate.T1745
			Case 119.8F : Return UserMemory.Slew_Rate.T1951
			Case 136.9F : Return UserMemory.Slew_Rate.T2381
			Case 159.7F : Return UserMemory.Slew_Rate.T2872
			Case Else : Return UserMemory.Slew_Rate.T3818
		End Select
	End Function

	''' <summary>
	''' Maps each slew rate to the seconds offered in the grid's slew lists. An undefined rate
	''' throws, and UpdateUserInterface wraps that in a CustomerConfigException.
	''' </summary>
	Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
		Select Case SlewRate
			Case UserMemory.Slew_Rate.T3_5 : Return 3.8F
			Case UserMemory.Slew_Rate.T13 : Return 13.0F
			Case UserMemory.Slew_Rate.T26 : Return 25.9F
			Case UserMemory.Slew_Rate.T328 : Return 35.5F
			Case UserMemory.Slew_Rate.T456 : Return 45.6F
			Case UserMemory.Slew_Rate.T656 : Return 53.2F
			Case UserMemory.Slew_Rate.T812 : Return 59.9F
			Case UserMemory.Slew_Rate.T1000 : Return 68.5F
			Case UserMemory.Slew_Rate.T1263 : Return 79.9F
			Case UserMemory.Slew_Rate.T1411 : Return 87.1F
			Case UserMemory.Slew_Rate.T1563 : Return 95.8F
			Case UserMemory.Slew_Rate.T1745 : Return 106.5F
			Case UserMemory.Slew_Rate.T1951 : Return 119.8F
			Case UserMemory.Slew_Rate.T2381 : Return 136.9F
			Case UserMemory.Slew_Rate.T2872 : Return 159.7F
			Case UserMemory.Slew_Rate.T3818 : Return 191.7F
			Case Else
				Throw New InvalidEnumArgumentException()
		End Select
	End Function

	''' <summary>
	''' Converts the tap's stored byte demand for display, following m_EE.RegMode rather than
	''' regMode: torque units for TP0, RPM for SP0. Any other mode leaves the Select without a
	''' Return, so the function yields 0.
	''' </summary>
	Private Function TapDemand(ByVal TapNo As UserMemory.Tap) As Double
		If Not [Enum].IsDefined(GetType(UserMemory.Tap), TapNo) Then Throw New ArgumentOutOfRangeException("TapNo")

		Select Case m_EE.RegMode
			Case UserMemory.RegulationMode.TP0
                   Return m_EE.DemandInTorqueUnits(m_EE.Demand(TapNo))
			Case UserMemory.RegulationMode.SP0
                   Return m_EE.SpeedInRPM(m_EE.Demand(TapNo))
		End Select
	End Function

	''' <summary>
	''' The offered tap counts are 0 to 3 for 12 V and 1 to 5 for 24 V, or 1 to 3 for any other
	''' voltage level. The combo is enabled only when there is a real choice and interaction hasn't
	''' been disabled. The last line restores the shown count after Clear.
	''' </summary>
	Private Sub UpdateAvailableTaps()
		Dim TapCounter As Integer

		Me.cboNumTaps.Items.Clear()

           If m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt Then cboNumTaps.Items.Add(0)
		For TapCounter = 1 To 3
			cboNumTaps.Items.Add(TapCounter)
		Next TapCounter
		If m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._24_Volt Then
			cboNumTaps.Items.Add(4)
			cboNumTaps.Items.Add(5)
		End If

           If (Me.cboNumTaps.Items.Count > 1 AndAlso (Not Me._interactionDisabled)) Then
               Me.cboNumTaps.Enabled = True
           Else
               Me.cboNumTaps.Enabled = False
           End If

           Me.cboNumTaps.Text = Me.m_EE.Taps.ToString()
	End Sub

	''' <summary>
	''' Rebuilds the whole grid on every call. It sets headers and column visibility, chooses the
	''' styles and combos for active and inactive taps, sets editing rights, fills values from the
	''' object, and finally redraws the chart. Any exception is wrapped in a
	''' CustomerConfigException.
	''' </summary>
	Private Sub UpdateUserInterface()

           Try

               'First set the title text and column widths
               tapsgrid.Cols(GridCols.Hdr).AllowEditing = False
               tapsgrid.Cols(GridCols.Hdr).Width = 150
               tapsgrid.Rows(GridRows.Hdr).AllowEditing = False

               tapsgrid(GridRows.Hdr, GridCols.Hdr) = "Parameters"

               ' The 460 layout and the 24 V layout both show taps 1 to 5. The 12 V layout shows
               ' the off tap and taps 6 to 8 instead.
               If m_EE.ProgramExpectedVoltage(True, "").StartsWith("460") Then
                   tapsgrid(GridRows.Hdr, GridCols.T0) = "Off Speed"
                   tapsgrid(GridRows.Hdr, GridCols.T1) = "Speed 1"
                   tapsgrid(GridRows.Hdr, GridCols.T2) = "Speed 2"
                   tapsgrid(GridRows.Hdr, GridCols.T3) = "Speed 3"
                   tapsgrid(GridRows.Hdr, GridCols.T4) = "Speed 4"
                   tapsgrid(GridRows.Hdr, GridCols.T5) = "Speed 5"
                   tapsgrid.Cols(GridCols.T0).Visible = False
                   tapsgrid.Cols(GridCols.T1).Visible = True
                   tapsgrid.Cols(GridCols.T2).Visible = True
                   tapsgrid.Cols(GridCols.T3).Visible = True
                   tapsgrid.Cols(GridCols.T4).Visible = True
                   tapsgrid.Cols(GridCols.T5).Visible = True
                   tapsgrid.Cols(GridCols.T6).Visible = False
                   tapsgrid.Cols(GridCols.T7).Visible = False
                   tapsgrid.Cols(GridCols.T8).Visible = False
               ElseIf m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt Then
                   tapsgrid(GridRows.Hdr, GridCols.T0) = "Off Speed"
                   tapsgrid.Cols(GridCols.T0).Visible = True
                   tapsgrid.Cols(GridCols.T1).Visible = False
                   tapsgrid.Cols(GridCols.T2).Visible = False
                   tapsgrid.Cols(GridCols.T3).Visible = False
                   tapsgrid.Cols(GridCols.T4).Visible = False
                   tapsgrid.Cols(GridCols.T5).Visible = False
                   tapsgrid.Cols(GridCols.T6).Visible = True
                   tapsgrid.Cols(GridCols.T7).Visible = True
                   tapsgrid.Cols(GridCols.T8).Visible = True
               Else
                   tapsgrid(GridRows.Hdr, GridCols.T0) = "Off Speed"
                   tapsgrid(GridRows.Hdr, GridCols.T1) = "Speed 1"
                   tapsgrid(GridRows.Hdr, GridCols.T2) = "Speed 2"
                   tapsgrid(GridRows.Hdr, GridCols.T3) = "Speed 3"
                   tapsgrid(GridRows.Hdr, GridCols.T4) = "Speed 4"
                   tapsgrid(GridRows.Hdr, GridCols.T5) = "Speed 5"
                   tapsgrid.Cols(GridCols.T0).Visible = False
                   tapsgrid.Cols(GridCols.T1).Visible = True
                   tapsgrid.Cols(GridCols.T2).Visible = True
                   tapsgrid.Cols(GridCols.T3).Visible = True
                   tapsgrid.Cols(GridCols.T4).Visible = True
                   tapsgrid.Cols(GridCols.T5).Visible = True
                   tapsgrid.Cols(GridCols.T6).Visible = False
                   tapsgrid.Cols(GridCols.T7).Visible = False
                   tapsgrid.Cols(GridCols.T8).Visible = False
               End If

			tapsgrid(GridRows.OnSlew, GridCols.Hdr) = "On Slew (secs)"
			tapsgrid(GridRows.OffSlew, GridCols.Hdr) = "Off Slew (secs)"

			' The demand row's label follows the object's regulation mode, and in TP0 its units as
			' well.
			Select Case m_EE.RegMode
				Case UserMemory.RegulationMode.TP0
                       Select Case m_EE.DemandUnits
                           Case UserMemory.UnitsType.Percent
                               tapsgrid(GridRows.Speed, GridCols.Hdr) = "Torque (% Max)"
                           Case UserMemory.UnitsType.TorqueUnits
                               tapsgrid(GridRows.Speed, GridCols.Hdr) = "Torque (oz-ft)"
                       End Select
				Case UserMemory.RegulationMode.SP0
					tapsgrid(GridRows.Speed, GridCols.Hdr) = "Speed (RPM)"
			End Select

               tapsgrid(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

               ' Slew rows are shown only to ZALVOLOR users; their values are still filled in and
               ' written for active taps.
               If ZALVOLORUser = True Then
                   tapsgrid.Rows(GridRows.OnSlew).Visible = True
                   tapsgrid.Rows(GridRows.OffSlew).Visible = True
               Else
                   tapsgrid.Rows(GridRows.OnSlew).Visible = False
                   tapsgrid.Rows(GridRows.OffSlew).Visible = False
               End If

               Dim tapNo As UserMemory.Tap

               ' Runs the tap check on each visible tap that is inactive for the current count.
               If Not IsNothing(m_EE) Then
                   For tapNo = UserMemory.Tap.Off To UserMemory.Tap.Tap8
                       If tapsgrid.Cols(tapNo).Visible Then
                           If m_EE.TapActive(tapNo, numtaps) = UserMemory.TapState.Inactive Then
                               ClearEETapSpecificSettings(tapNo)
                           End If
                       End If
                   Next tapNo
               End If

               Dim col, row As Integer

               ' Style pass. Active columns get normal cells, with combos on the slew and rotation
               ' rows. An existing cell value is kept, and a blank one gets "CCW" or "3.8" as a
               ' placeholder. The value pass below overwrites these placeholders from the object.
               ' Inactive columns are blanked and locked. A column in any other tap state is left
               ' untouched.
               For col = 1 To tapsgrid.Cols.Count - 1
                   If tapsgrid.Cols(col).Visible Then
                       If m_EE.TapActive(CType(col - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Active Then
                           With tapsgrid
                               For row = 1 To .Rows.Count - 1
                                   SetCellStyleToNormal(row, col)
                                   If row = 4 Then
                                       Dim strList As String
                                       Dim currValue As String
                                       strList = "CCW|CW"
                                       currValue = CStr(tapsgrid(row, col))
                                       SetCellAsCombo2(row, col, strList)
                                       If currValue <> "" Then
                                           tapsgrid(row, col) = currValue
                                       Else
                                           tapsgrid(row, col) = "CCW"
                                       End If
                                   ElseIf row = 1 Then
                                       Dim strList As String
                                       Dim currValue As String
                                       strList = "3.8|13|25.9|35.5|45.6|53.2|59.9|68.5|79.9|87.1|95.8|106.5|119.8|136.9|159.7|191.7"
                                       currValue = CStr(tapsgrid(row, col))
                                       SetCellAsCombo(row, col, strList)
                                       If currValue <> "" Then
                                           tapsgrid(row, col) = currValue
                                       Else
                                           tapsgrid(row, col) = "3.8"
                                       End If
                                   ElseIf row = 2 Then
                                       Dim strList As String
                                       Dim currValue As String
                                       strList = "3.8|13|25.9|35.5|45.6|53.2|59.9|68.5|79.9|87.1|95.8|106.5|119.8|136.9|159.7|191.7"
                                       currValue = CStr(tapsgrid(row, col))
                                       SetCellAsCombo(row, col, strList)
                                       If currValue <> "" Then
                                           tapsgrid(row, col) = currValue
                                       Else
                                           tapsgrid(row, col) = "3.8"
                                       End If
                                   End If
                               Next row
                           End With
                       ElseIf (m_EE.TapActive(CType(col - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Inactive) Then
                           ' Blanking here also clears the demand cell, so UpdateChart reads an
                           ' empty string for a tap that has been switched off.
                           With tapsgrid
                               For row = 1 To .Rows.Count - 1
                                   tapsgrid(row, col) = ""
                                   SetCellStyleToLocked(row, col)
                               Next row
                           End With
                       End If
                   End If
               Next col

               ' Editing rights are set after styling. Active visible columns become editable,
               ' while inactive and hidden columns are locked.
               For col = 1 To tapsgrid.Cols.Count - 1
                   If (tapsgrid.Cols(col).Visible) Then
                       If (m_EE.TapActive(CType(col - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Active) Then
                           tapsgrid.Cols(col).AllowEditing = True
                       End If
                   End If
               Next

               For col = 1 To tapsgrid.Cols.Count - 1
                   If (tapsgrid.Cols(col).Visible) Then
                       If (m_EE.TapActive(CType(col - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Inactive) Then
                           tapsgrid.Cols(col).AllowEditing = False
                       End If
                   Else
                       tapsgrid.Cols(col).AllowEditing = False
                   End If
               Next

               ' Starts at row 1 so the header row stays read-only. Whether a cell can be edited
               ' is then decided by its column.
               For row = 1 To tapsgrid.Rows.Count - 1
                   tapsgrid.Rows(row).AllowEditing = True
               Next row

               ' Value pass. It runs only for active visible taps, so the cells of inactive taps
               ' stay blank.
               For col = 1 To tapsgrid.Cols.Count - 1
                   If tapsgrid.Cols(col).Visible Then
                       If m_EE.TapActive(CType(col - 1, UserMemory.Tap), numtaps) = UserMemory.TapState.Active Then
                           tapNo = CType(col - 1, UserMemory.Tap)

                           Dim demandValue As Double = TapDemand(tapNo)

                           tapsgrid(GridRows.Speed, col) = Format$(demandValue, SP_FORMAT)
                           ' Slews show two decimals, so 3.8 seconds appears as "3.80".
                           ' GetSlewRate still matches it after CSng.
                           tapsgrid(GridRows.OnSlew, col) = Format$(GetSlewTime(m_EE.SlewOn(tapNo)), "0.00")
                           tapsgrid(GridRows.OffSlew, col) = Format$(GetSlewTime(m_EE.SlewOff(tapNo)), "0.00")

                           ' NormalRotation shows as CW and ReverseRotation as CCW, matching what
                           ' WriteRotationDirectionToEE parses back.
                           Select Case m_EE.Rotation(tapNo)
                               Case UserMemory.Rotation_Direction.NormalRotation
                                   tapsgrid(GridRows.RotDir, col) = "CW"
                               Case UserMemory.Rotation_Direction.ReverseRotation
                                   tapsgrid(GridRows.RotDir, col) = "CCW"
                           End Select
                       End If
                   End If
               Next col

               tapsgrid.Refresh()

               ' Must come after the value pass, because the chart reads its demands from grid row
               ' 3.
               UpdateChart()

           Catch ex As Exception
               Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
           End Try
	End Sub

       ''' <summary>
       ''' Starts with a default object so the grid and combos can be built before a caller assigns
       ''' EE.
       ''' </summary>
       Private Sub Initialize()
           'Set up the EE engine
           m_EE = New UserMemoryXterior("")

           'start it up
           SetUIDefaults()
       End Sub
#End Region

#Region "Chart"

       ''' <summary>
       ''' Called on every chart update. The Y axis follows m_EE.RegMode. Percent torque runs from 1
       ''' to 100, other torque units run from 1 to the object's maximum torque, and speed runs from
       ''' 100 to 1200 or 1800 RPM depending on the speed range.
       ''' </summary>
       Private Sub ConfigureChart()
           ChartDemand.SuspendLayout()

           With Me.ChartDemand
               .ChartType = Chart2DTypeEnum.XYPlot
               .ControlPanelVisible = False
               .LegendVisible = True
               .TitleVisible = False
               .Use3D = False
               .XAxisTitle = "Programmed Speed"

               .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
               .YAxisTickMajorStyle = TickMarksEnum.Outside
               .YAxisTickMinorStyle = TickMarksEnum.Outside

               .ToolTip.Enabled = True
           End With

           With Me.ChartDemand.ChartArea
               Select Case m_EE.RegMode
                   Case UserMemory.RegulationMode.TP0
                       ChartDemand.YAxisTitle = "Torque"
                       If m_EE.DemandUnits = UserMemory.UnitsType.Percent Then
                           .AxisY.Max = 100
                           .AxisY.Min = 1
                           .AxisY.UnitMajor = 10
                           .AxisY.UnitMinor = 1
                       Else
                           .AxisY.Max = m_EE.GetMaxTorque()
                           .AxisY.Min = 1
                           .AxisY.UnitMajor = 5
                           .AxisY.UnitMinor = 1
                       End If
                   Case UserMemory.RegulationMode.SP0
                       ChartDemand.YAxisTitle = "Speed (RPM)"
                       .AxisY.Max = MaxSpeedForMotor()
                       .AxisY.Min = 100
                       .AxisY.UnitMajor = 500
                       .AxisY.UnitMinor = 100
               End Select

               .AxisY.TickMajor = TickMarksEnum.Outside
               .AxisY.TickMinor = TickMarksEnum.Outside

               .AxisY2.Visible = False

               .AxisX.TickMajor = TickMarksEnum.Outside
               .AxisX.TickMinor = TickMarksEnum.Outside

               .AxisX.UnitMajor = 0.5
               .AxisX.UnitMinor = 0
           End With


           'get rid of default series
           ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

           ' Removing the series list first means each update binds only the series for the
           ' current taps.
           ChartDemand.ResumeLayout()
       End Sub

       ''' <summary>
       ''' Builds a table of string columns: "Demand" plus one column per tap. Each row carries its
       ''' tap's label and fills only that tap's own column, so each bound series gets one point.
       ''' Demands are read as the text in grid row 3.
       ''' </summary>
       Private Sub UpdateChart()
           Dim TempTable As DataTable = New DataTable("DemandsSpecified")
           Dim UsedTaps As DataView
           Dim x, i As Integer

           ConfigureChart()


           'Normal steppers have Off speed followed by maxsteps speeds.
           If m_EE.ProgramExpectedVoltage(True, "").StartsWith("460") Then
               ' In the 460 layout, with numtaps = 2, the rows are ["Tap 1", cell(3,2), ""] and
               ' ["Tap 2", "", cell(3,3)]. Taps 1 to 5 come from grid columns 2 to 6.
               Dim DataHolder(numtaps) As Object
               TempTable.Columns.Add("Demand", _
               System.Type.GetType("System.String"))

               For x = 1 To numtaps
                   TempTable.Columns.Add("Tap " & x, _
                   System.Type.GetType("System.String"))
               Next

               For x = 1 To numtaps
                   For i = 0 To DataHolder.Length - 1
                       DataHolder(i) = String.Empty
                   Next i
                   DataHolder(0) = "Tap " & x
                   Select Case x
                       Case 1
                           DataHolder(x) = tapsgrid.Item(3, 2)
                       Case 2
                           DataHolder(x) = tapsgrid.Item(3, 3)
                       Case 3
                           DataHolder(x) = tapsgrid.Item(3, 4)
                       Case 4
                           DataHolder(x) = tapsgrid.Item(3, 5)
                       Case 5
                           DataHolder(x) = tapsgrid.Item(3, 6)
                   End Select
                   TempTable.Rows.Add(DataHolder)
               Next

               UsedTaps = TempTable.DefaultView

               ChartDemand.BindSeries(0, UsedTaps, "Tap 1", "Demand", System.Drawing.Color.DodgerBlue, 0)

               If numtaps > 1 Then
                   ChartDemand.BindSeries(1, UsedTaps, "Tap 2", System.Drawing.Color.DarkViolet)
               End If

               If numtaps > 2 Then
                   ChartDemand.BindSeries(2, UsedTaps, "Tap 3", System.Drawing.Color.DarkGoldenrod)
               End If

               If numtaps > 3 Then
                   ChartDemand.BindSeries(3, UsedTaps, "Tap 4", System.Drawing.Color.DarkCyan)
               End If

               If numtaps > 4 Then
                   ChartDemand.BindSeries(4, UsedTaps, "Tap 5", System.Drawing.Color.DarkOrange)
               End If
           Else
               'Handheld 12/24 steppers have Off speed as Tap0 followed by Tap1 through Tap4 speeds.
               'Handheld 12/24 steppers Off speed was placed on Tap0 so that user can define 5 distinct speeds. 
               If m_EE.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level._12_Volt Then
                   ' The 12 V layout adds the off tap as "Tap 0", read from column 1, followed by
                   ' columns 7 to 9. With numtaps = 2 the columns are Demand, Tap 0, Tap 1 and Tap
                   ' 2, filled from cells (3,1), (3,7) and (3,8). With 0 taps only Tap 0 is
                   ' charted.
                   Dim DataHolder(numtaps + 1) As Object
                   TempTable.Columns.Add("Demand", _
                   System.Type.GetType("System.String"))

                   For x = 1 To numtaps + 1
                       TempTable.Columns.Add("Tap " & x - 1, _
                       System.Type.GetType("System.String"))
                   Next

                   For x = 1 To numtaps + 1
                       For i = 0 To DataHolder.Length - 1
                           DataHolder(i) = ""
                       Next i
                       DataHolder(0) = "Tap " & x - 1
                       If x = 1 Then
                           DataHolder(x) = tapsgrid.Item(3, 1)
                       ElseIf x = 2 Then
                           DataHolder(x) = tapsgrid.Item(3, 7)
                       ElseIf x = 3 Then
                           DataHolder(x) = tapsgrid.Item(3, 8)
                       ElseIf x = 4 Then
                           DataHolder(x) = tapsgrid.Item(3, 9)
                       End If
                       TempTable.Rows.Add(DataHolder)
                   Next

                   UsedTaps = TempTable.DefaultView

                   ChartDemand.BindSeries(0, UsedTaps, "Tap 0", "Demand", System.Drawing.Color.DodgerBlue, 0)

                   If numtaps >= 1 Then
                       ChartDemand.BindSeries(1, UsedTaps, "Tap 1", System.Drawing.Color.DarkViolet)
                   End If

                   If numtaps >= 2 Then
                       ChartDemand.BindSeries(2, UsedTaps, "Tap 2", System.Drawing.Color.DarkGoldenrod)
                   End If

                   If numtaps = 3 Then
                       ChartDemand.BindSeries(3, UsedTaps, "Tap 3", System.Drawing.Color.DarkCyan)
                   End If

                   If numtaps >= 4 Then
                       ChartDemand.BindSeries(3, UsedTaps, "Tap 4", System.Drawing.Color.DarkOrange)
                   End If

                   If numtaps = 5 Then
                       ChartDemand.BindSeries(4, UsedTaps, "Tap 5", System.Drawing.Color.DarkOliveGreen)
                   End If
               Else
                   'Handheld 24 volt steppers have 5 distinct speeds so the last maxSteps Speeds were used to display the chart.
                   'No Off speeed is programmed on handheld 24 volt steppers.
                   Dim DataHolder(numtaps) As Object
                   ' In the 24 V layout, tap x is read from grid column x + 1, the same columns as
                   ' the 460 layout.
                   TempTable.Columns.Add("Demand", _
                   System.Type.GetType("System.String"))

                   For x = 1 To numtaps
                       TempTable.Columns.Add("Tap " & x, _
                       System.Type.GetType("System.String"))
                   Next

                   For x = 1 To numtaps
                       For i = 0 To DataHolder.Length - 1
                           DataHolder(i) = ""
                       Next i
                       DataHolder(0) = "Tap " & x
                       DataHolder(x) = tapsgrid.Item(3, x + 1)
                       TempTable.Rows.Add(DataHolder)
                   Next

                   UsedTaps = TempTable.DefaultView

                   ChartDemand.BindSeries(0, UsedTaps, "Tap 1", "Demand", System.Drawing.Color.DodgerBlue, 0)

                   If numtaps >= 2 Then
                       ChartDemand.BindSeries(1, UsedTaps, "Tap 2", System.Drawing.Color.DarkViolet)
                   End If

                   If numtaps >= 3 Then
                       ChartDemand.BindSeries(2, UsedTaps, "Tap 3", System.Drawing.Color.DarkGoldenrod)
                   End If

                   If numtaps >= 4 Then
                       ChartDemand.BindSeries(3, UsedTaps, "Tap 4", System.Drawing.Color.DarkCyan)
                   End If

                   If numtaps = 5 Then
                       ChartDemand.BindSeries(4, UsedTaps, "Tap 5", System.Drawing.Color.DarkOliveGreen)
                   End If
               End If
           End If

       End Sub

#End Region

#Region " File I/O "

       ''' <summary>
       ''' Loads the voltage, tap count and regulation mode into the control. GUIDAutoUpdateAllowed
       ''' is turned off and ReadingFromEE is raised for the whole load, so the combo handlers that
       ''' fire don't write back.
       ''' </summary>
       Private Sub ReadFromEE()
           'turn off UI events to avoid recursive reads from EE, and writes to the EE during initialization
           Dim savedGUIDAutoUpdateAllowed As Boolean = m_EE.GUIDAutoUpdateAllowed
           Try
               m_EE.GUIDAutoUpdateAllowed = False

               EnableUIUpdates = False
               ReadingFromEE = True

               If m_EE.ProgramExpectedVoltage(True, "").StartsWith("460") Then
                   cboInputVoltage.SelectedIndex = 0
               Else
                   Select Case m_EE.ProgramExpectedInputVoltage
                       Case UserMemory.Ctl_Voltage_Level._12_Volt
                           If cboInputVoltage.Items.Count > 1 Then cboInputVoltage.SelectedIndex = 1
                       Case UserMemory.Ctl_Voltage_Level._24_Volt
                           cboInputVoltage.SelectedIndex = 0
                   End Select
               End If

               ' The tap-count handler fires here while ReadingFromEE is True, so it updates
               ' numtaps and redraws without writing.
               Me.cboNumTaps.Text = Convert.ToString(m_EE.Taps)

               Me.regMode = m_EE.RegMode

               EnableUIUpdates = True
               ReadingFromEE = False
               BlankMap = False

               m_EE.GUIDAutoUpdateAllowed = savedGUIDAutoUpdateAllowed
           Catch ex As Exception
               EnableUIUpdates = True
               ReadingFromEE = False
               m_EE.GUIDAutoUpdateAllowed = savedGUIDAutoUpdateAllowed
               Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
           End Try
       End Sub



       ''' <summary>
       ''' Returns before any writes while a load is in progress. A tap count that isn't numeric is
       ''' read as 0, so no tap is active.
       ''' </summary>
       Private Sub WriteDemandsToEE()
           Dim col As Integer
           Dim Demands As Double
           Dim numtaps As Integer

           If IsNumeric(cboNumTaps.Text) Then
               numtaps = Integer.Parse(cboNumTaps.Text)
           End If

           If ReadingFromEE = True Then Exit Sub

           For col = 1 To tapsgrid.Cols.Count - 1
               Dim tapNo As UserMemory.Tap = CType(col - 1, UserMemory.Tap)

               ' Visible active taps with a numeric cell are converted according to regMode. A
               ' non-numeric cell leaves that tap's stored demand as it was. Hidden or inactive
               ' taps get demand 0.
               If tapsgrid.Cols(col).Visible AndAlso m_EE.TapActive(tapNo, numtaps) = UserMemory.TapState.Active Then
                   With tapsgrid
                       If IsNumeric(tapsgrid.Item(3, col)) Then
                           If Double.TryParse(CStr(tapsgrid.Item(3, col)), Demands) = False Then
                               Demands = 0
                           End If

                           Select Case regMode
                               Case UserMemory.RegulationMode.TP0
                                   m_EE.Demand(tapNo) = m_EE.ProperDemandInByte(Demands)
                               Case UserMemory.RegulationMode.SP0
                                   ' CInt uses banker's rounding, so 750.5 becomes 750 and 751.5
                                   ' becomes 752 before the byte conversion.
                                   m_EE.Demand(tapNo) = m_EE.SpeedInByte(CInt(Demands))
                           End Select

                           ' Shows the value read back from the stored byte, so the cell shows the
                           ' quantised demand rather than the typed one.
                           tapsgrid.Item(3, col) = Format$(TapDemand(tapNo), SP_FORMAT)
                       End If
                   End With
               Else
                   m_EE.Demand(tapNo) = 0
               End If
           Next col

       End Sub

       ''' <summary>
       ''' CW is stored as NormalRotation, and CCW or any other text as ReverseRotation. Hidden or
       ''' inactive taps are always set to ReverseRotation.
       ''' </summary>
       Private Sub WriteRotationDirectionToEE()
           Dim col As Integer
           Dim numtaps As Integer

           If IsNumeric(cboNumTaps.Text) Then
               numtaps = Integer.Parse(cboNumTaps.Text)
           End If

           If ReadingFromEE = True Then Exit Sub

           For col = 1 To tapsgrid.Cols.Count - 1

               Dim tapNo As UserMemory.Tap = CType(col - 1, UserMemory.Tap)

               If tapsgrid.Cols(col).Visible AndAlso m_EE.TapActive(tapNo, numtaps) = UserMemory.TapState.Active Then
                   With tapsgrid
                       Dim rotDir As UserMemory.Rotation_Direction
                       Select Case CStr(tapsgrid.Item(4, col))
                           Case "CCW"
                               rotDir = UserMemory.Rotation_Direction.ReverseRotation
                           Case "CW"
                               rotDir = UserMemory.Rotation_Direction.NormalRotation
                           Case Else
                               rotDir = UserMemory.Rotation_Direction.ReverseRotation
                       End Select

                       m_EE.Rotation(tapNo) = rotDir
                   End With
               Else
                   m_EE.Rotation(tapNo) = UserMemory.Rotation_Direction.ReverseRotation
               End If
           Next col
       End Sub

       Private Sub WriteSlewsToEE()
           Dim col As Integer
           Dim numtaps As Integer

           If IsNumeric(cboNumTaps.Text) Then
               numtaps = Integer.Parse(cboNumTaps.Text)
           End If

           If ReadingFromEE = True Then Exit Sub

           ' A fresh default object, built on each call, supplies the slew values written for
           ' hidden or inactive taps.
           Dim DefaultEEValues As New UserMemoryXterior("")

           For col = 1 To tapsgrid.Cols.Count - 1
               Dim tapNo As UserMemory.Tap = CType(col - 1, UserMemory.Tap)

               If tapsgrid.Cols(col).Visible AndAlso m_EE.TapActive(tapNo, numtaps) = UserMemory.TapState.Active Then
                   Dim slewTime As Single
                   Dim slewRate As UserMemory.Slew_Rate

                   ' A non-numeric slew cell becomes 0, which GetSlewRate maps to T3818.
                   If IsNumeric(tapsgrid(1, col)) Then
                       slewTime = CSng(tapsgrid(1, col))
                   Else
                       slewTime = 0
                   End If
                   slewRate = GetSlewRate(slewTime)
                   m_EE.SlewOn(tapNo) = slewRate

                   If IsNumeric(tapsgrid(2, col)) Then
                       slewTime = CSng(tapsgrid(2, col))
                   Else
                       slewTime = 0
                   End If
                   slewRate = GetSlewRate(slewTime)
                   m_EE.SlewOff(tapNo) = slewRate
               Else
                   m_EE.SlewOn(tapNo) = DefaultEEValues.SlewOn(tapNo)
                   m_EE.SlewOff(tapNo) = DefaultEEValues.SlewOff(tapNo)
               End If

           Next col
       End Sub
#End Region
   End Class
