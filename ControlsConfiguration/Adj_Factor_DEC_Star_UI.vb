Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Objects.UserMemory

Public Class Ctl_Adj_Factor_DEC_Star

#Region "Constants"
' This is a .Net format string that specifies a string representation of a decimal number
Private Const FACTOR_FMT As String = "F2"

' Positions of the rows and columns in the grid
Private Enum GridRows As Integer
    Hdr = 0
    High
    Normal
    Low
    Test
    Footer
End Enum
''' <summary>
''' A factor column c maps to index c - 1 in ColumnToFactor and in the reference designator arrays.
''' </summary>
Private Enum GridCols As Integer
    Hdr = 0
    VSpd
    Fan
    HumN
    HumH
    HPmp
    BU
    Footer
End Enum

' Unit columns to Demand Adjustment Factor enumerations - adjustment factor columns
Private ReadOnly ColumnToFactor() As Demand_Adjust_Factor = {Demand_Adjust_Factor.VentSpeed, _
                                             Demand_Adjust_Factor.Fan, _
                                             Demand_Adjust_Factor.NormalHeating, _
                                             Demand_Adjust_Factor.HighHeating, _
                                             Demand_Adjust_Factor.HeatPump, _
                                             Demand_Adjust_Factor.BackUpHeat}

' Demand level adjustment factor reference designators for unit columns
Private ReadOnly Col2MaxFctSym() As String = {"K8", "K0", "K2", "K4", "K6", "K10"}
''' <summary>
''' Indexed by grid column minus 1, in the same order as ColumnToFactor. For example, the Fan column
''' (2) gives index 1, which is "K0" for High and "K1" for Low.
''' </summary>
Private ReadOnly Col2MinFctSym() As String = {"K9", "K1", "K3", "K5", "K7", "K11"}

' Adjustment factor and test mode toolbar tooltip help texts
Private ReadOnly HelpFctFmt As String = "Reference Designator: {0}" & _
                                          " " & "Value set to 1.00 will disable this adjust factor"
Private ReadOnly HelpTestFmt As String = "Unit behavior: {0}"
''' <summary>
''' Indexed by the combo's SelectedIndex, so the entries must stay in the same order as the combo
''' items.
''' </summary>
Private ReadOnly TestModeHelp() As String = {"The unit will ignore the TEST position and assign" & _
                                              " " & "the adjust value to 1.00.", _
                                              "The unit will be forced to operate at 70%" & _
                                              " " & "of full torque.", _
                                              "AuxOut=Blink: This will force the Auxiliary Output" & _
                                              " " & "Channel into BLINK mode.", _
                                              "The unit will freeze the torque at the present level," & _
                                              " " & "defeating the CFM control."}
#End Region

#Region "Private Member Data"
Private WithEvents m_EE As UserMemoryDECStar = Nothing
Private _readingFromEE As Boolean = False
Private _EnableUIUpdates As Boolean = True
Private _demandUnits As UnitsType = UnitsType.DegF
#End Region

Public Sub New()

    ' This call is required by the Windows Form Designer.
    Me.InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

    ' Fill in row headings
    Me._factorsTbl(GridRows.High, GridCols.Hdr) = "High (+)"
    Me._factorsTbl(GridRows.Normal, GridCols.Hdr) = "Normal"
    Me._factorsTbl(GridRows.Low, GridCols.Hdr) = "Low (-)"
    Me._factorsTbl(GridRows.Test, GridCols.Hdr) = "Test Mode"

    ' Make Normal row not editable and Grayed out - always 1.00 and unchangeable
    Me._factorsTbl.Rows(GridRows.Normal).AllowEditing = False
    ' The Normal row is fixed at 1.00. It has no EE storage here and is never read back.
    Me._factorsTbl.Rows(GridRows.Normal).Style = Me._factorsTbl.Styles("Locked")

    ' Make Test Mode row not edittable
    Me._factorsTbl.Rows(GridRows.Test).AllowEditing = False
    Me._factorsTbl.Rows(GridRows.Test).Style = Me._factorsTbl.Styles("Locked")

    ' Assign styles to specific rows
    Me._factorsTbl.Rows(GridRows.High).Style = Me._factorsTbl.Styles("MaxFactors")
    Me._factorsTbl.Rows(GridRows.Low).Style = Me._factorsTbl.Styles("MinFactors")

    ' Set the demand level "normal" row values to 1.00
    Me._factorsTbl(GridRows.Normal, GridCols.VSpd) = "1.00"
    Me._factorsTbl(GridRows.Normal, GridCols.Fan) = "1.00"
    Me._factorsTbl(GridRows.Normal, GridCols.HumN) = "1.00"
    Me._factorsTbl(GridRows.Normal, GridCols.HumH) = "1.00"
    Me._factorsTbl(GridRows.Normal, GridCols.HPmp) = "1.00"
    Me._factorsTbl(GridRows.Normal, GridCols.BU) = "1.00"

    ' Set the Test mode to the first entry
    Me._testModeCmb.SelectedIndex = 0

End Sub

#Region "Public Properties"
Public Property EE() As UserMemoryDECStar
    Get
        Return Me.m_EE
    End Get
    Set(ByVal value As UserMemoryDECStar)
        ' ReadFromEE runs with UI updates suppressed, so the Test row is filled only by the
        ' UpdateUserInterface call that follows it.
        Me.m_EE = value
        Me.ReadFromEE()
        Me.UpdateUserInterface()
    End Set
End Property

Public Property DemandUnits() As UnitsType
    Get
        Return Me._demandUnits
    End Get
    Set(ByVal value As UnitsType)
        ' Only the Test row is refreshed. The factor cells do not depend on the units in this
        ' control.
        Me._demandUnits = value
        Me.UpdateUserInterface()
    End Set
End Property
#End Region

''' <summary>
''' Raised with an empty string when there is no single relevant cell, so listeners should clear
''' their display.
''' </summary>
Public Event HelpTextChanged(ByVal helpText As String)

#Region "Public Methods"
''' <summary>
''' Disables all interaction with the adjustment factor control
''' </summary>
''' <remarks></remarks>
Public Sub DisableInteraction()
    ' Turning off grid editing and the combo stops all edits, so neither the factor nor the test
    ' mode write path can fire from user input.
    Me._factorsTbl.AllowEditing = False
    Me._testModeCmb.Enabled = False
    Me._testModePnl.Enabled = False
End Sub

''' <summary>
''' Updates the user interface with the new settings (Test Mode - Temperature Units)
''' </summary>
''' <remarks></remarks>
Public Sub UpdateUserInterface()
    ' _EnableUIUpdates guards against re-entry. A nested call made while the Test row is being
    ' rewritten does nothing.
    If Me._EnableUIUpdates Then
        Me._EnableUIUpdates = False

        Dim GUIDAutoUpdate As Boolean
        If Not (Me.EE Is Nothing) Then
            ' Save the Auto Update settings
            GUIDAutoUpdate = Me.EE.GUIDAutoUpdateAllowed

            ' Temporarily turn off the UIDAuto update so the screen
            ' write does not call into the UI updates
            Me.EE.GUIDAutoUpdateAllowed = False
        End If

        ' Get the item from the Test Combo Box
        Dim txt As String = String.Empty
        If Me._testModeCmb.SelectedItem IsNot Nothing Then
            txt = Me._testModeCmb.SelectedItem.ToString
        End If

        ' Update each test mode column to match the combo box
        For i As Integer = 1 To 6
            Me._factorsTbl(GridRows.Test, i) = txt
        Next

        Me._EnableUIUpdates = True

        ' Restore the Auto Update settings
        If Not (Me.EE Is Nothing) Then
            ' Re-enable Auto update so a read/write can update the EE
            Me.EE.GUIDAutoUpdateAllowed = GUIDAutoUpdate
        End If
    End If
End Sub
#End Region

#Region "User Interface Events"

''' <summary>
''' Handles the SelectedIndexChanged event of the Test Mode Combo Widget
''' </summary>
''' <param name="sender"></param>
''' <param name="e"></param>
''' <remarks></remarks>
Private Sub testModeCmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _testModeCmb.SelectedIndexChanged
    ' The EE write comes first, then the Test row is refreshed to show the new selection. When EE
    ' is Nothing, as during construction, only the refresh has an effect.
    Me.WriteTestModeToEE()
    Me.UpdateUserInterface()
End Sub

''' <summary>
''' Handles the CellChanged event of the flex grid table
''' </summary>
''' <param name="sender"></param>
''' <param name="e"></param>
''' <remarks></remarks>
Private Sub factorsTbl_CellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _factorsTbl.CellChanged
    ' Row and column of the changed cell
    Dim row As GridRows = CType(e.Row, GridRows)
    Dim col As GridCols = CType(e.Col, GridCols)

    ' See if updated cell is appropriate and if so, perform update
    If (((row = GridRows.High) Or (row = GridRows.Low)) And _
        (CInt(col) > 0 And CInt(col) < 7)) Then
        Me.WriteFactorToEE(row, col)
    End If
End Sub

#End Region

#Region "EE Write/Read"
'' Note: The test mode is written to the EE dircetly in the test mode combo widget
''       UI event handler - no additional processing is required.

''' <summary>
''' Reads from the EE object into the user interface.
''' </summary>
''' <remarks></remarks>
Private Sub ReadFromEE()
    ' _readingFromEE is set while the read fills the grid. Each cell write raises CellChanged, and
    ' WriteFactorToEE skips while this flag is set, so values just read are not written back.
    If Not (Me.EE Is Nothing Or Me._readingFromEE) Then
        Try
            Me.EE.GUIDAutoUpdateAllowed = False
            Me._EnableUIUpdates = False

            ' Set the flag re: reading from EE
            Me._readingFromEE = True

            ' Demand Adjustment Factors - iterating through flexgrid columns except column 0
            Dim AdjFactor As Byte
            For c As Integer = 1 To 6
                ' Demand level adjustment factors for "High" (ROW = 1)
                AdjFactor = Me.EE.AdjFactor _
                    (ColumnToFactor(c - 1), Demand_Level.High)
                Me._factorsTbl(GridRows.High, c) = _
                    Me.GetAdjFactorString(Demand_Level.High, AdjFactor)

                ' Demand level adjustment factors for "Low" (ROW = 3)
                AdjFactor = Me.EE.AdjFactor _
                  (ColumnToFactor(c - 1), Demand_Level.Low)
                Me._factorsTbl(GridRows.Low, c) = _
                    Me.GetAdjFactorString(Demand_Level.Low, AdjFactor)
            Next

            ' Test Mode 
            Me._testModeCmb.SelectedIndex = CInt(Me.EE.TestMode)

            Me._EnableUIUpdates = True
            ' Reset the flag re: reading from EE
            Me._readingFromEE = False
            ' Auto update is set to True here whatever it was before the read, unlike
            ' UpdateUserInterface, which restores the saved value.
            Me.EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            ' Any failure during the read, including an unexpected factor byte, is wrapped in this
            ' exception.
            Me._EnableUIUpdates = True
            Me._readingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = True
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException _
                ("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End If
End Sub

''' <summary>
''' Writes a Demand Adjustment factor to the EE
''' </summary>
''' <param name="row">The GridRows enumeration specifying the row to write to the EE</param>
''' <param name="col">The GridCols enumeration specifying the column to write to the EE</param>
''' <remarks>Test Mode is not written to the EE here - it is written in the combobox control's
''' UI event handler as the user will change the setting through it. No additional processing is
''' required.</remarks>
Private Sub WriteFactorToEE(ByVal row As GridRows, ByVal col As GridCols)
    ' Only accept High or Low row values
    If (Not (row = GridRows.High) And Not (row = GridRows.Low)) Then
        Throw New ArgumentOutOfRangeException("Only High and Low values can be written to EE")
    End If

    ' Only accept column values from 1 thru 6 (factor columns only)
    If ((CInt(col) <= 0) Or (CInt(col) >= 7)) Then
        Throw New ArgumentOutOfRangeException("Column index must be that of a factor column")
    End If

    If Not (Me.EE Is Nothing Or Me._readingFromEE) Then
        ' Get the demand level (row index -1) -- row 1 - High, row 3 - Low
        Dim lvl As Demand_Level = Demand_Level.High
        If (row = GridRows.Low) Then
            lvl = Demand_Level.Low
        End If

        ' Adjust factor setting (Adjust_Factor)
        Me.EE.AdjFactor(Me.ColumnToFactor(CInt(col) - 1), lvl) = _
            Me.GetAdjFactorByte(Me._factorsTbl(CInt(row), CInt(col)).ToString)
    End If
End Sub

Private Sub WriteTestModeToEE()
    If Not (Me.EE Is Nothing) Then
        ' The combo index is cast straight to Test_Mode, and ReadFromEE casts it back. The item
        ' order in the combo must therefore match the Test_Mode numeric values.
        Me.EE.TestMode = CType(Me._testModeCmb.SelectedIndex, Test_Mode)
    End If
End Sub

#End Region

#Region "Setting Conversions"
''' <summary>
''' Gets the Adj_Factor (demand response) enumeration given the string value
''' </summary>
''' <param name="valueStr">The string representation of the value to be converted</param>
''' <returns>The Adj_Factor (demand response) enumeration equivelent to the string</returns>
''' <remarks></remarks>
Private Function GetAdjFactorByte(ByVal valueStr As String) As Byte
    ' Must stay the exact inverse of GetAdjFactorString. The match is on exact text, so a cell
    ' holding "1.1" instead of "1.10" throws rather than writing. Each byte has a High and a Low
    ' spelling; for example, 2 is "1.13" or "0.88".
    Select Case valueStr
        Case "1.00"
            Return 0
        Case "1.10", "0.90"
            Return 1
        Case "1.13", "0.88"
            Return 2
        Case "1.15", "0.85"
            Return 3
        Case Else
            Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor string value")
    End Select
End Function

''' <summary>
''' Gets the string representation of the adjustment factor given the demand level and byte value
''' </summary>
''' <param name="level">Adjustment level object (high or low)</param>
''' <param name="valueByte">The byte value to convert.</param>
''' <returns>The string representation of the Adj_Factor for a demand level and byte</returns>
''' <remarks></remarks>
Private Function GetAdjFactorString(ByVal level As Demand_Level, ByVal valueByte As Byte) As String
    ' Byte 0 is 1.00 at both levels, which disables the factor. Bytes 1 to 3 move further from
    ' 1.00 in the level's direction: 1.10/1.13/1.15 for High and 0.90/0.88/0.85 for Low.
    Select Case valueByte
        Case 0
            Return "1.00"
        Case 1
            If level = Demand_Level.High Then
                Return "1.10"
            Else
                Return "0.90"
            End If
        Case 2
            If level = Demand_Level.High Then
                Return "1.13"
            Else
                Return "0.88"
            End If
        Case 3
            If level = Demand_Level.High Then
                Return "1.15"
            Else
                Return "0.85"
            End If
        Case Else
            Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor byte value")
    End Select
End Function

#End Region

#Region "Tooltip events"

''' <summary>
''' Handles the entering of the Test Mode combo box. Raises
''' the HelpTextChanged event with the new tooltip text.
''' </summary>
''' <param name="sender"></param>
''' <param name="e"></param>
''' <remarks></remarks>
Private Sub testModeCmb_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _testModeCmb.Enter
    ' The text shown is the combo's designer tooltip, so the tooltip and the help text stay the
    ' same.
    RaiseEvent HelpTextChanged(Me._toolTips.GetToolTip(CType(sender, Control)))
End Sub

''' <summary>
''' Selection changed cell. Checks to see if exactly one cell is selected.
''' If so, get the Row and Column selected and match the ToolTip text with
''' which cell was selected, and sets it to ToolTipBox. This handles selection
''' of a cell by the means of mouse clicking OR keyboard arrow, next, enter, 
''' etc. keys.
''' </summary>
''' <param name="sender">Flex grid control variable</param>
''' <param name="e">Range of selection and the status of extending or not.</param>
''' <remarks>None</remarks>
Private Sub factorsTbl_AfterSelChange _
             (ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) _
             Handles _factorsTbl.AfterSelChange

    ' Set the help text
    Me.SetFactorsHelpText()

End Sub

''' <summary>
''' Entered the flex grid. Checks to see if exactly one cell is selected.
''' If so, gets row/col index of the selected cell  and sets the Help Text.
''' </summary>
''' <param name="sender">Flex grid control variable</param>
''' <param name="e">contains event data</param>
''' <remarks>None</remarks>
Private Sub factorsTbl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                             Handles _factorsTbl.Enter

    ' Set the help text
    Me.SetFactorsHelpText()

End Sub

''' <summary>
''' Sets the toolbar help text based on the selected flex grid cell
''' </summary>
''' <remarks></remarks>
Private Sub SetFactorsHelpText()

    ' Check to see if exactly one cell is selected.
    If Not (Me._factorsTbl.Selection.IsSingleCell) Then

        ' Not exactly one cell is selected. Set 
        ' tooltip text to empty string and exit
        RaiseEvent HelpTextChanged(String.Empty)
        ' A multi-cell or empty selection clears the help text rather than showing text for one of
        ' the cells.
        Exit Sub

    End If

    ' Get the row, column of selected cell
    Dim selRow As Integer = Me._factorsTbl.Selection.r1
    Dim selCol As Integer = Me._factorsTbl.Selection.c1

    ' Set tooltip text to the reference designator based on what cell is selected
    If (selRow = CInt(GridRows.High)) Then
        ' The index is the column minus 1, matching Col2MaxFctSym.
        RaiseEvent HelpTextChanged(String.Format(Me.HelpFctFmt, _
                                   Me.Col2MaxFctSym(selCol - 1)))
    ElseIf (selRow = CInt(GridRows.Low)) Then
        RaiseEvent HelpTextChanged(String.Format(Me.HelpFctFmt, _
                                   Me.Col2MinFctSym(selCol - 1)))
    ElseIf (selRow = CInt(GridRows.Test)) Then
        ' Every Test row cell shows the same help, taken from the current combo selection and not
        ' from the column.
        RaiseEvent HelpTextChanged(String.Format(Me.HelpTestFmt, _
            Me.TestModeHelp(Me._testModeCmb.SelectedIndex)))
    Else
        ' The Normal row and any other rows have no help text.
        RaiseEvent HelpTextChanged(String.Empty)
    End If

End Sub
#End Region

End Class
