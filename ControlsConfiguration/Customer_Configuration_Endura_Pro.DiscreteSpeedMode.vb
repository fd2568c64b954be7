' Refreshes the Endura PRO customer configuration screen for discrete speed operation and handles
' the combo boxes that feed it. The mode and output-type handlers write settings into EE and then
' request a user-interface update. UpdateUIForDiscreteSpeedMode reads the tap count and input type
' from the combos, forces input and output rules, clears the stored settings of taps that can no
' longer be used, and rebuilds each tapsgrid column by tap state. The cell-style helpers do that
' rebuilding, and it ends by deriving torque from percent or percent from torque. The shared state
' is EE, m_EE, numtaps and tapsgrid, so the grid's row numbers must stay in step with the labels
' written here.
Imports C1.Win.C1FlexGrid

Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

#Region "Endura PRO Specific EE Properties"

#End Region

#Region "endura FP code"
    ''' <summary>
    ''' Rebuilds every discrete-speed control and grid cell from the combos, the text boxes and the
    ''' user memory. Earlier steps set values that later steps read, so the order matters: tap
    ''' count, then input type, then output type, then tap clearing, then the grid.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        Dim taprow As Integer
        Dim maxodelay As Short
        Dim i As Integer, loadedDataStrLastOndelay As String, loadedDataStrLastOffDelay As String, CellListLastOnDelay As String, CellListLastOffDelay As String

        Try
            lblHP.Visible = True
            cboHP.Visible = True

            lblNumTaps.Visible = True
            cboNumTaps.Visible = True

            lblOnSlew.Visible = True
            txtOnSlew.Visible = True
            lblOffSlew.Visible = True
            txtOffSlew.Visible = True
            lblMaxOffDelay.Visible = True
            txtMaxOffDelay.Visible = True
            tapsgrid.Visible = True

            lblInputType.Visible = True
            cboInputType.Visible = True
            lblOutputType.Visible = False


            lblInTypeExpl.Visible = True

            'Set Number of taps.
            If IsNumeric(cboNumTaps.Text) Then
                ' If the combo text is not numeric, numtaps keeps whatever value it already had.
                numtaps = CShort(cboNumTaps.Text)
            End If

            'More 3 proportional taps requires AC input and no output
            If numtaps > 3 Then
                cboInputType.Text = "AC"
                ' The handler is called directly so its work is done before the output rule and
                ' header layout below read cboInputType.Text.
                cboInputType_SelectedValueChanged(cboInputType, New System.EventArgs)
                cboInputType.Refresh()
                cboInputType.Enabled = False
                lblInTypeExpl.Visible = True
            Else
                ' The combo is left locked while _interactionDisabled is set.
                If Not (_interactionDisabled) Then
                    cboInputType.Enabled = True
                End If
                lblInTypeExpl.Visible = False
            End If

            'Only one tap can be DC input, and therefore does not have access to an output.
            If numtaps > 3 Or (numtaps = 3 And cboInputType.Text = "DC") Then
                cboOutputType.Text = "None"
                ' This handler sets EE.OutputState to Disabled and itself calls
                ' UpdateUserInterface, so a nested refresh runs before this one goes on.
                cboOutputType_SelectedValueChanged(cboOutputType, New System.EventArgs)
                cboOutputType.Refresh()
                cboOutputType.Enabled = False
            End If


            tapsgrid.Cols(0).AllowEditing = False
            tapsgrid.Cols(0).Width = 150
            tapsgrid.Rows(0).AllowEditing = False

            tapsgrid(0, 1) = "Parameters"
            ' With DC input, columns 2 and 3 share the "Tap 2 or 3" label. Columns 4 and 5 share
            ' "Tap 4 or 5" unless the output is "T4 Out, T5 12v", in which case they are labelled
            ' separately.
            If (cboInputType.Text <> "DC") Then
                tapsgrid(0, 1) = "Tap 1"
                tapsgrid(0, 2) = "Tap 2"
                tapsgrid(0, 3) = "Tap 3"
                tapsgrid(0, 4) = "Tap 4"
                tapsgrid(0, 5) = "Tap 5"
            Else
                tapsgrid(0, 1) = "Tap 1"
                tapsgrid(0, 2) = "Tap 2 or 3"
                tapsgrid(0, 3) = ""
                If (cboOutputType.Text <> "T4 Out, T5 12v") Then
                    tapsgrid(0, 4) = "Tap 4 or 5"
                    tapsgrid(0, 5) = ""
                Else
                    tapsgrid(0, 4) = "Tap 4"
                    tapsgrid(0, 5) = "Tap 5"
                End If
            End If

            ' Code further down addresses rows by these numbers: 1 and 2 slews, 3 on delay, 4 off
            ' delay, 5 torque, 6 percent, 7 direction. Moving a label means changing those indexes
            ' too.
            tapsgrid(1, 0) = "On Slew (secs)"
            tapsgrid(2, 0) = "Off Slew (secs)"
            tapsgrid(3, 0) = "On Delay (secs)"
            tapsgrid(4, 0) = "Off Delay (secs)"
            tapsgrid(5, 0) = "Torque (oz-ft)"
            tapsgrid(6, 0) = "% of Full Output (%)"
            tapsgrid(7, 0) = "Rot. Dir."

            ' The expanded view shows the slew and direction rows together with the global slew
            ' and max off delay boxes. The compact view hides them all.
            If ExpandedGrid = True Then
                tapsgrid.Rows(2).Visible = True
                tapsgrid.Rows(1).Visible = True
                tapsgrid.Rows(7).Visible = True
                lblMaxOffDelay.Visible = True
                txtMaxOffDelay.Visible = True
                lblOnSlew.Visible = True
                lblOffSlew.Visible = True
                txtOnSlew.Visible = True
                txtOffSlew.Visible = True

            Else
                tapsgrid.Rows(2).Visible = False
                txtOffSlew.Visible = False
                lblOffSlew.Visible = False
                tapsgrid.Rows(1).Visible = False
                txtOnSlew.Visible = False
                lblOnSlew.Visible = False
                tapsgrid.Rows(7).Visible = False
                lblMaxOffDelay.Visible = False
                txtMaxOffDelay.Visible = False
            End If

            'Setting the visiblity for the On Delay row in the gird
            If (App.License.AllowOnDelay_Endura_Pro = True) Then
                tapsgrid.Rows(3).Visible = True
            Else
                tapsgrid.Rows(3).Visible = False
            End If

            'Set Tap Specific settings after program type change
            If Not IsNothing(EE) Then
                For i = 1 To 5
                    If EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = ECM_Objects.UserMemory.TapState.Unused Or EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = ECM_Objects.UserMemory.TapState.Output Then
                        If cboInputType.Text = "AC" Then
                            ClearEETapSpecificSettings(i)
                        Else
                            If Not ((i = 3 And EE.TapActive(ECM_Objects.UserMemory.Tap.Tap2, numtaps) = ECM_Objects.UserMemory.TapState.Undefined) Or (i = 5 And EE.TapActive(ECM_Objects.UserMemory.Tap.Tap4, numtaps) = ECM_Objects.UserMemory.TapState.Undefined)) Then
                                ClearEETapSpecificSettings(i)
                            End If
                        End If
                    End If
                Next
            End If

            'Determine max off delay to determine legal values and valie in grid.
            maxodelay = CType(m_EE, ECM_Objects.UserMemoryX13).MaxOffDelay

            'populating on and off delay options.
            If maxodelay < 29 Then
                CellListLastOnDelay = "0|3|7|15|23|27"
                CellListLastOffDelay = "0|3|7|15|23|27"
            ElseIf maxodelay < 50 Then
                CellListLastOnDelay = "0|8|16|25|40|52|60"
                CellListLastOffDelay = "0|8|16|25|40|52|60"
            ElseIf maxodelay < 205 Then
                CellListLastOnDelay = "0|13|30|45|60|90|120"
                CellListLastOffDelay = "0|13|30|45|60|90|120"
            Else
                CellListLastOnDelay = "0|30|45|60|90|120|200"
                CellListLastOffDelay = "0|30|45|60|90|120|200"
            End If

            ' Each grid column i is treated as tap i. Per the inline notes, state 0 is Undefined,
            ' 1 is Unused and 2 is Output.
            For i = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = 0 Then 'Undefined

                    For taprow = 1 To tapsgrid.Rows.Count - 1

                        SetCellStyleToNormal(taprow, i)
                        ' A column that is Undefined again loses the "+12v" and "Output"
                        ' placeholders that the Output branch wrote there.
                        If (System.Convert.ToString(tapsgrid(taprow, i)) = "+12v" Or System.Convert.ToString(tapsgrid(taprow, i)) = "Output") Then
                            tapsgrid(taprow, i) = ""
                        End If

                        ' When maxodelay is 0, the on delay becomes a fixed, locked "0.000". A
                        ' stored OnDelay above 7 cannot be shown in the list, so the cell offers
                        ' the list plus "???" and selects "???".
                        If taprow = 3 Then
                            loadedDataStrLastOndelay = tapsgrid(taprow, i).ToString
                            If maxodelay = 0 Then
                                SetCellAsNotCombo(taprow, i)
                                tapsgrid(taprow, i) = "0.000"
                                SetCellStyleToLocked(taprow, i)

                            Else
                                'Enforces legal from manual ondelay value that was set in ECM2000 or P2080. (no flag)
                                If CType(m_EE, ECM_Objects.UserMemoryX13).OnDelay(i) > 7 Then
                                    SetCellAsCombo(taprow, i, CellListLastOnDelay & "|???")
                                    tapsgrid(taprow, i) = "???"
                                Else
                                    'Set cell as combo box, and show previously loaded value 
                                    '(populate drop down, then highlight)
                                    SetCellAsCombo(taprow, i, CellListLastOnDelay)
                                    ' check to see if previous value in cell string exists in the new populated 
                                    ' combo box list and is a legal value. If it is, set the cell value to that 
                                    ' value. If not, set the cell to 0.

                                    If InStr("|" & CellListLastOnDelay & "|", "|" & loadedDataStrLastOndelay & "|") <> 0 Then
                                        tapsgrid(taprow, i) = loadedDataStrLastOndelay
                                    Else
                                        tapsgrid(taprow, i) = "0"
                                    End If
                                End If
                            End If

                        ElseIf taprow = 4 Then
                            ' First save the last recorded string (usually loaded from a file or default) 
                            ' from each combo box. After populating the drop down lists, these 
                            ' loaded values will then be set, so if the old value is no longer in the new
                            ' drop down list, then it will not be selected by default.
                            loadedDataStrLastOffDelay = tapsgrid(taprow, i).ToString
                            ' This follows the same rules as the on delay, but the raw stored off
                            ' delay is accepted only when it is 0, 1, 2, 3, 5, 6, 7, 8, 9, 10 or
                            ' 11. Any other value, 4 included, shows "???".
                            If maxodelay = 0 Then
                                SetCellAsNotCombo(taprow, i)
                                tapsgrid(taprow, i) = "0.000"
                                SetCellStyleToLocked(taprow, i)
                            Else
                                'Enforces legal from manual offDelay value that was set in ECM2000 or P2080. (no flag)
                                If CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 0 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 1 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 2 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 3 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 5 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 6 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 7 AndAlso _
                                   CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 8 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 9 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 10 AndAlso CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(i) <> 11 Then
                                    SetCellAsCombo(taprow, i, CellListLastOffDelay & "|???")
                                    tapsgrid(taprow, i) = "???"
                                Else

                                    'Set cell as combo box, and show previously loaded value
                                    SetCellAsCombo(taprow, i, CellListLastOffDelay)
                                    If InStr("|" & CellListLastOffDelay & "|", "|" & loadedDataStrLastOffDelay & "|") <> 0 Then
                                        tapsgrid(taprow, i) = loadedDataStrLastOffDelay
                                    Else
                                        tapsgrid(taprow, i) = "0"
                                    End If
                                End If
                            End If
                        ElseIf taprow = 7 Then
                            ' The direction cell is locked and copies cboRotDir. Any non-blank
                            ' text other than "CCW" becomes "CW", and blank text leaves the cell
                            ' as it is.
                            SetCellStyleToLocked(taprow, i)
                            If cboRotDir.Text <> "" Then
                                If cboRotDir.Text = "CCW" Then
                                    tapsgrid(taprow, i) = "CCW"
                                Else
                                    tapsgrid(taprow, i) = "CW"
                                End If
                            End If
                        ElseIf taprow = 1 Then
                            ' The slew cells copy the global slew text boxes and are locked, so
                            ' slews cannot be set per tap.
                            SetCellStyleToLocked(taprow, i)
                            tapsgrid(taprow, i) = txtOnSlew.Text
                        ElseIf taprow = 2 Then
                            SetCellStyleToLocked(taprow, i)
                            tapsgrid(taprow, i) = txtOffSlew.Text
                        ElseIf taprow = 5 And rbSpecTq.Checked = False Then
                            SetCellStyleToLocked(taprow, i)
                        ElseIf taprow = 6 And rbSpecTq.Checked = True Then
                            SetCellStyleToLocked(taprow, i)
                        End If
                    Next taprow

                ElseIf EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = 1 Then 'Unused
                    ' An unused tap has every row emptied and locked.
                    For taprow = 1 To tapsgrid.Rows.Count - 1
                        tapsgrid(taprow, i) = ""
                        SetCellStyleToLocked(taprow, i)
                    Next taprow
                ElseIf EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = 2 Then 'Output enabled
                    ' An Output-state column locks its own cells, while the rows of columns 4 and
                    ' 5 are filled with "Output" and "+12v".
                    For taprow = 1 To tapsgrid.Rows.Count - 1
                        tapsgrid(taprow, 4) = "Output"
                        tapsgrid(taprow, 5) = "+12v"
                        SetCellStyleToLocked(taprow, i)
                    Next taprow
                End If
            Next


            ' Only Undefined taps get editable columns. Columns in any other state keep the
            ' editing flag they had before.
            For i = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = ECM_Objects.UserMemory.TapState.Undefined Then
                    tapsgrid.Cols(i).AllowEditing = True
                End If
            Next

            For i = 1 To tapsgrid.Cols.Count - 1
                If EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = ECM_Objects.UserMemory.TapState.Unused Or EE.TapActive(CType(i, ECM_Objects.UserMemory.Tap), numtaps) = ECM_Objects.UserMemory.TapState.Output Then
                    tapsgrid.Cols(i).AllowEditing = False
                End If
            Next

            ' Row flags are reset here and then narrowed below: the derived torque or percent row,
            ' and both delay rows when maxodelay is 0.
            For taprow = 1 To tapsgrid.Rows.Count - 1
                tapsgrid.Rows(taprow).AllowEditing = True
            Next taprow

            If rbSpecTq.Checked = True Then
                tapsgrid.Rows(6).AllowEditing = False
            Else
                tapsgrid.Rows(5).AllowEditing = False
            End If

            If maxodelay = 0 Then
                tapsgrid.Rows(3).AllowEditing = False
                tapsgrid.Rows(4).AllowEditing = False
            End If

            ' The horsepower code is taken from the cboHP text. Text that is not in the table
            ' gives 0. It is worked out again for each of the five columns.
            If IsNumeric(cboNumTaps.Text) Then
                For i = 1 To 5
                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_100_SP_NM
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_075_SP_NM
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_050_SP_NM
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_033_SP_NM
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_050_2_SP_NM
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = ECM_Objects.UserMemory.HP.HP_033_2_SP_NM
                        Case Else
                            ThisHP = 0
                    End Select

                    ' In torque mode, percent is torque divided by full output, times 100. For
                    ' example, 4 over a full output of 8 gives "50.00". The zero check skips the
                    ' division when full output is unknown.
                    If rbSpecTq.Checked Then
                        If IsNumeric(tapsgrid(5, i)) And App.GetFullOutputTorque(ThisHP, EE.MotorProductType) <> 0 Then
                            tapsgrid(6, i) = Format((tapsgrid(5, i) / App.GetFullOutputTorque(ThisHP, EE.MotorProductType)) * 100, "0.00")
                        End If
                    Else
                        If IsNumeric(tapsgrid(6, i)) Then
                            ' In percent mode, torque is full output times percent over 100. For
                            ' example, 8 at 25 gives "2.00".
                            tapsgrid(5, i) = Format(App.GetFullOutputTorque(ThisHP, EE.MotorProductType) * (CType(tapsgrid(6, i), Single) / 100), "0.00")
                        End If
                    End If

                Next
            End If

            'Force a resize on the grid.
            tapsgrid.Refresh()

            ' The chart is redrawn only after every grid value has been settled.
            UpdateChart()
        Catch ex As Exception
            ' Any failure in the refresh is rethrown as a CustomerConfigException, with the
            ' original error kept as the inner exception.
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills cboHP with the horsepower choices allowed at the selected program voltage and selects
    ''' the one stored in EE.Horsepower.
    ''' </summary>
    Private Sub UpdateAvailableHPs()

        cboHP.Items.Clear()

        'Create List for default files load.
        cboHP.Items.Add("1/3 (Up to 1200 RPM)")
        cboHP.Items.Add("1/3 (Up to 1800 RPM)")
        cboHP.Items.Add("1/2 (Up to 1200 RPM)")
        cboHP.Items.Add("1/2 (Up to 1800 RPM)")
        cboHP.Items.Add("3/4 (Up to 1200 RPM)")
        cboHP.Items.Add("1 (Up to 1200 RPM)")

        ' At 460v only "1/2 (Up to 1200 RPM)", "3/4" and "1" remain. At 277v both 1800 RPM choices
        ' are removed. Any other voltage keeps all six.
        If cboPgmVolts.Text = "460v" Then
            cboHP.Items.Remove("1/3 (Up to 1200 RPM)")
            cboHP.Items.Remove("1/3 (Up to 1800 RPM)")
            cboHP.Items.Remove("1/2 (Up to 1800 RPM)")

        ElseIf cboPgmVolts.Text = "277v" Then
            cboHP.Items.Remove("1/3 (Up to 1800 RPM)")
            cboHP.Items.Remove("1/2 (Up to 1800 RPM)")

        End If

        'Select HP in combo box to match the HP in the user memory, upon load
        Select Case EE.Horsepower

            Case ECM_Objects.UserMemory.HP.HP_100_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_075_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("3/4 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_050_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_033_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1200 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_050_2_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/2 (Up to 1800 RPM)")
            Case ECM_Objects.UserMemory.HP.HP_033_2_SP_NM
                cboHP.SelectedIndex = cboHP.Items.IndexOf("1/3 (Up to 1800 RPM)")

        End Select
    End Sub

    'Function that sets a cell style to be a combo
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        ' Each distinct list gets its own style based on "MyList", so cells using different
        ' lists keep their own drop-down.
        If Not tapsgrid.Styles.Contains("MyList" & list) Then tapsgrid.Styles.Add("MyList" & list, tapsgrid.Styles("MyList")).ComboList = list
        Dim style1 As CellStyle = tapsgrid.Styles("MyList" & list)
        Dim rg1 As CellRange = tapsgrid.GetCellRange(row, col)
        rg1.Style = style1
    End Sub

    'Function to make a cell editable.
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)
        ' The drop-down came from the cell's style, so giving the cell "Normal" turns it back into
        ' a plain text cell.
        Dim style1 As CellStyle = tapsgrid.Styles("Normal")
        Dim rg1 As CellRange = tapsgrid.GetCellRange(row, col)
        rg1.Style = style1

    End Sub

    'Function that sets a cell to locked
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        ' Only the cell's look is changed here. Whether the cell can be edited is set by the row
        ' and column AllowEditing flags in UpdateUIForDiscreteSpeedMode.
        Dim rg1 As CellRange = tapsgrid.GetCellRange(row, col)
        rg1.Style = tapsgrid.Styles("Locked")
    End Sub

    'Function that sets a cell to Normal
    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        ' This gives the same result as SetCellAsNotCombo. Both assign the "Normal" style to one
        ' cell.
        Dim rg1 As CellRange = tapsgrid.GetCellRange(row, col)
        rg1.Style = tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Resets a tap's stored rotation to CW, its demand to 0 and both delays to 0. It is called by
    ''' UpdateUIForDiscreteSpeedMode for taps 1 to 5.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)

        ' A number that is not a Tap value throws before any user-memory field is written, so a
        ' bad call never leaves a half-cleared tap.
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then
            Throw (New ArgumentOutOfRangeException("tapnum"))
        End If

        Dim tap As ECM_Objects.UserMemory.Tap = CType(tapnum, ECM_Objects.UserMemory.Tap)
        EE.Rotation(tap) = ECM_Objects.UserMemory.Rotation_Direction.CW
        EE.Demand(tap) = 0
        CType(m_EE, ECM_Objects.UserMemoryX13).OnDelay(tap) = 0
        CType(m_EE, ECM_Objects.UserMemoryX13).OffDelay(tap) = 0

    End Sub

    ''' <summary>
    ''' Discrete Speeds selects percent entry, sets speed reporting to "No" and shows the demand
    ''' chart. Variable Speed selects torque entry and hides the chart. Any other text leaves
    ''' EE.OpMode unchanged, but the interface is still refreshed.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.DiscreteSpeed
                rbSpecPct.Checked = True
                ' "No" takes the Disabled branch of cboReportSpeedOutput_SelectedValueChanged
                ' whenever that handler runs for this change.
                cboReportSpeedOutput.Text = "No"
                ChartDemand.Visible = True
            Case "Variable Speed"
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VarSpeed
                rbSpecTq.Checked = True
                ChartDemand.Visible = False
            Case Else
                'unexpected mode.
        End Select
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub

    ''' <summary>
    ''' "Yes" turns on speed reporting, and any other text disables the output. Unlike the other
    ''' handlers, this one does not refresh the interface.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If cboReportSpeedOutput.Text = "Yes" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Report_Speed
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Disabled
        End If
    End Sub

    ''' <summary>
    ''' This handler and the report-speed handler both write EE.OutputState, so whichever runs last
    ''' decides the output mode. The refresh that follows rebuilds the tap headers and Output
    ''' columns for the new state.
    ''' </summary>
    Private Sub cboOutputType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputType.SelectedValueChanged
        If cboOutputType.Text = "T4 Out, T5 12v" Then
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Output_TAP4
        Else
            EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Disabled
        End If
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub

#End Region

End Class
