' Fills the airflow calculator's selection controls from the chosen product type and decides, from
' global flags, whether a motor is already running in another tool. Each Update method clears its
' control and rebuilds it from scratch, so calling it again replaces the entries instead of adding
' to them. The algorithm version list depends on the product type plus two feature flags. The
' voltage list depends on the product type alone, and the horsepower list on the product type and
' a voltage. UpdateVoltage also empties the horsepower list, so UpdateHorsePower has to run after
' it, or that list stays blank.
Imports ECM_Objects

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form


#Region " Constants "

#End Region


#Region " Private Methods "

    ''' <summary>
    ''' Rebuilds the algorithm version list: "1" is always offered, and "2" is added only for ECMtr
    ''' when AllowCCFM2_5_0 is set, for DECStar when AllowCCFM2_DECStar is set, and for EcmX
    ''' unconditionally.
    ''' </summary>
    Private Sub UpdateAlgorithmVersion(ByVal mpt As UserMemory.ProductTypes)
        cboAlgoVer.Items.Clear()
        cboAlgoVer.Items.Add("1")
        ' Any product type not named below, DECStarZH included, ends with the single entry "1".
        Select Case mpt

            Case UserMemory.ProductTypes.ECMtr
                If AllowCCFM2_5_0 Then
                    cboAlgoVer.Items.Add("2")
                End If

            Case UserMemory.ProductTypes.DECStar
                If AllowCCFM2_DECStar Then
                    cboAlgoVer.Items.Add("2")
                End If

            ' EcmX needs no flag, so it always gets both "1" and "2".
            Case UserMemory.ProductTypes.EcmX
                cboAlgoVer.Items.Add("2")

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the nameplate voltage list from the product type alone, as display strings. A type
    ''' with no Case here, for example ECM5_5's neighbours that are not listed, leaves the list
    ''' empty.
    ''' </summary>
    Private Sub UpdateVoltage(ByVal mpt As UserMemory.ProductTypes)
        cboNameplateVoltage.Items.Clear()
        ' Horsepower entries depend on the voltage, so the old ones are cleared here with the
        ' voltage list; the horsepower list stays empty until UpdateHorsePower runs for the newly
        ' chosen voltage.
        cboHorsepower.Items.Clear()
        Select Case mpt
            Case UserMemory.ProductTypes.ECM3
                cboNameplateVoltage.Items.Add("120")
                cboNameplateVoltage.Items.Add("240")
                cboNameplateVoltage.Items.Add("277")
            ' Two product types share one branch here, giving both the same three voltages as ECM3
            ' above.
            Case UserMemory.ProductTypes.ECMtr, UserMemory.ProductTypes.DECStarZH
                cboNameplateVoltage.Items.Add("120")
                cboNameplateVoltage.Items.Add("240")
                cboNameplateVoltage.Items.Add("277")
            Case UserMemory.ProductTypes.HVAC_ECM2_5Tr
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("208-230")
                cboNameplateVoltage.Items.Add("460")
            Case UserMemory.ProductTypes.ECM2_5
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("208-230")
                cboNameplateVoltage.Items.Add("460")
            Case UserMemory.ProductTypes.ECM1_5
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("208-230")
            Case UserMemory.ProductTypes.ECMC
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("208-230")
            Case UserMemory.ProductTypes.ECM2_3
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("208-230")
            Case UserMemory.ProductTypes.ECMI
                cboNameplateVoltage.Items.Add("120")
            ' HVAC_ECMT and MULTIPLEX share one branch and are the only types offered four
            ' voltages.
            Case UserMemory.ProductTypes.HVAC_ECMT, UserMemory.ProductTypes.MULTIPLEX
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("230")
                cboNameplateVoltage.Items.Add("277")
                cboNameplateVoltage.Items.Add("460")
            Case UserMemory.ProductTypes.ECM_HD
                cboNameplateVoltage.Items.Add("120")
                cboNameplateVoltage.Items.Add("208-230/277")
            Case UserMemory.ProductTypes.DECStar
                cboNameplateVoltage.Items.Add("120/240")
                cboNameplateVoltage.Items.Add("277")
            Case UserMemory.ProductTypes.ECM_DB
                cboNameplateVoltage.Items.Add("115")
                cboNameplateVoltage.Items.Add("230")
                cboNameplateVoltage.Items.Add("277")
            Case UserMemory.ProductTypes.ICM_2_0
                cboNameplateVoltage.Items.Add("230")
                cboNameplateVoltage.Items.Add("460")
            Case UserMemory.ProductTypes.ICM_2_1_PSC2
                cboNameplateVoltage.Items.Add("120")
                cboNameplateVoltage.Items.Add("240")
            Case UserMemory.ProductTypes.EcmX
                cboNameplateVoltage.Items.Add("120")
                cboNameplateVoltage.Items.Add("240")
            Case UserMemory.ProductTypes.ECM5_5
                cboNameplateVoltage.Items.Add("115/230")
                cboNameplateVoltage.Items.Add("277")
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the horsepower list from the product type and the given voltage. Some branches
    ''' ignore the voltage entirely, for example ECM_HD, ICM_2_0, ICM_2_1_PSC2, EcmX and ECM5_5.
    ''' Others add entries only for particular voltages, so an unmatched voltage leaves the list
    ''' empty.
    ''' </summary>
    Private Sub UpdateHorsePower(ByVal mpt As UserMemory.ProductTypes, ByVal volts As UserMemory.MotorVoltageType)
        cboHorsepower.Items.Clear()
        Select Case mpt
            Case UserMemory.ProductTypes.ECM3
                cboHorsepower.Items.Add("1/3 (Up to 1200 RPM)")
                cboHorsepower.Items.Add("1/3 (Up to 1800 RPM - CE only)")
                cboHorsepower.Items.Add("1/3 (Up to 1800 RPM)")
                cboHorsepower.Items.Add("1/2 (Up to 1200 RPM)")
                cboHorsepower.Items.Add("1/2 (Up to 1800 RPM)")
                cboHorsepower.Items.Add("3/4 (Up to 1200 RPM - Short Stack)")
                cboHorsepower.Items.Add("3/4 (Up to 1200 RPM - Long Stack)")
                cboHorsepower.Items.Add("3/4 (Up to 1800 RPM)")
                cboHorsepower.Items.Add("1 (Up to 1200 RPM)")
                cboHorsepower.Items.Add("1 (Up to 1800 RPM)")
            ' ECMtr has two lists that differ only in the extra speed and torque variants. Tracing
            ' v240: with AllowHighSpeed_5_0 set it yields 8 entries, and without it only "1/3",
            ' "1/2", "3/4" and "1".
            Case UserMemory.ProductTypes.ECMtr
                ' Every voltage in this branch yields the same list; a voltage other than v120,
                ' v240 or v277 adds nothing.
                If Globals.App.AllowHighSpeed_5_0 Then
                    Select Case volts
                        Case UserMemory.MotorVoltageType.v120
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/3 Up to 2700 RPM (11 Oz-Ft)")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("3/4 Up to 1050 RPM (64 Oz-Ft)")
                            cboHorsepower.Items.Add("1")
                            cboHorsepower.Items.Add("1 Up to 1200 RPM (75 Oz-Ft)")
                            cboHorsepower.Items.Add("1 Up to 2000 RPM (40 Oz-Ft)")
                        Case UserMemory.MotorVoltageType.v240
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/3 Up to 2700 RPM (11 Oz-Ft)")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("3/4 Up to 1050 RPM (64 Oz-Ft)")
                            cboHorsepower.Items.Add("1")
                            cboHorsepower.Items.Add("1 Up to 1200 RPM (75 Oz-Ft)")
                            cboHorsepower.Items.Add("1 Up to 2000 RPM (40 Oz-Ft)")
                        Case UserMemory.MotorVoltageType.v277
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/3 Up to 2700 RPM (11 Oz-Ft)")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("3/4 Up to 1050 RPM (64 Oz-Ft)")
                            cboHorsepower.Items.Add("1")
                            cboHorsepower.Items.Add("1 Up to 1200 RPM (75 Oz-Ft)")
                            cboHorsepower.Items.Add("1 Up to 2000 RPM (40 Oz-Ft)")
                    End Select
                Else
                    Select Case volts
                        Case UserMemory.MotorVoltageType.v120
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("1")
                        Case UserMemory.MotorVoltageType.v240
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("1")
                        Case UserMemory.MotorVoltageType.v277
                            cboHorsepower.Items.Add("1/3")
                            cboHorsepower.Items.Add("1/2")
                            cboHorsepower.Items.Add("3/4")
                            cboHorsepower.Items.Add("1")
                    End Select
                End If
            ' Only v120, v240 and v277 produce entries, so any other voltage leaves the list empty
            ' for both DECStar types.
            Case UserMemory.ProductTypes.DECStar, UserMemory.ProductTypes.DECStarZH
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120, UserMemory.MotorVoltageType.v240
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                    Case UserMemory.MotorVoltageType.v277
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                End Select
            ' Each voltage case here has an empty body, so HVAC_ECM2_5Tr and ECM2_5 always end
            ' with an empty horsepower list whatever the voltage.
            Case UserMemory.ProductTypes.HVAC_ECM2_5Tr
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                    Case UserMemory.MotorVoltageType.v240
                    Case UserMemory.MotorVoltageType.v277
                    Case UserMemory.MotorVoltageType.v460
                End Select
            Case UserMemory.ProductTypes.ECM2_5
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                    Case UserMemory.MotorVoltageType.v240
                    Case UserMemory.MotorVoltageType.v277
                    Case UserMemory.MotorVoltageType.v460
                End Select
            ' ECM1_5 and ECM2_3 likewise match v120 without adding anything, so their list is also
            ' always empty.
            Case UserMemory.ProductTypes.ECM1_5
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                End Select
            Case UserMemory.ProductTypes.ECM2_3
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                End Select
            ' ECMC gets "1/10" and "1/15" only for v120 or v240; any other voltage leaves it
            ' empty.
            Case UserMemory.ProductTypes.ECMC
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                        cboHorsepower.Items.Add("1/10")
                        cboHorsepower.Items.Add("1/15")
                    Case UserMemory.MotorVoltageType.v240
                        cboHorsepower.Items.Add("1/10")
                        cboHorsepower.Items.Add("1/15")
                End Select
            Case UserMemory.ProductTypes.ECMI
                ' ECMI has a single size, and only at v120.
                If volts = UserMemory.MotorVoltageType.v120 Then
                    cboHorsepower.Items.Add("1/6")
                End If
            ' The v460 case lists one size fewer: "1" is not offered, so v460 gives 3 entries
            ' against 4 for the other voltages.
            Case UserMemory.ProductTypes.HVAC_ECMT, UserMemory.ProductTypes.MULTIPLEX
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                    Case UserMemory.MotorVoltageType.v240
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                    Case UserMemory.MotorVoltageType.v277
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                    Case UserMemory.MotorVoltageType.v460
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                End Select
            ' ECM_HD ignores the voltage and always lists five sizes, three base sizes plus two
            ' speed-limited variants.
            Case UserMemory.ProductTypes.ECM_HD
                cboHorsepower.Items.Add("1/15")
                cboHorsepower.Items.Add("1/8")
                cboHorsepower.Items.Add("1/8 (Up to 1800 RPM)")
                cboHorsepower.Items.Add("1/4")
                cboHorsepower.Items.Add("1/4 (Up to 1800 RPM)")
            Case UserMemory.ProductTypes.ECM_DB
                Select Case volts
                    Case UserMemory.MotorVoltageType.v120
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                    Case UserMemory.MotorVoltageType.v240
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                    Case UserMemory.MotorVoltageType.v277
                        cboHorsepower.Items.Add("1/3")
                        cboHorsepower.Items.Add("1/2")
                        cboHorsepower.Items.Add("3/4")
                        cboHorsepower.Items.Add("1")
                End Select
            Case UserMemory.ProductTypes.ICM_2_0
                ' ICM_2_0 always shows the single placeholder "N/A", so the list is never left
                ' empty for this type.
                cboHorsepower.Items.Add("N/A")
            Case UserMemory.ProductTypes.ICM_2_1_PSC2
                cboHorsepower.Items.Add("1/3")
                cboHorsepower.Items.Add("1/2")
                cboHorsepower.Items.Add("3/4")
                cboHorsepower.Items.Add("1")
            Case UserMemory.ProductTypes.EcmX
                cboHorsepower.Items.Add("1/3")
                cboHorsepower.Items.Add("1/2")
                cboHorsepower.Items.Add("3/4")
                cboHorsepower.Items.Add("1")
            Case UserMemory.ProductTypes.ECM5_5
                cboHorsepower.Items.Add("1/4")
        End Select

    End Sub

    ''' <summary>
    ''' Chooses the cutback speed text from session state. A new calculation uses the type's
    ''' default, a saved session value is restored when one exists, and otherwise the default is
    ''' used.
    ''' </summary>
    Private Sub UpdateCutbackSpeed(ByVal mpt As UserMemory.ProductTypes)
        With Session.Info
            ' When the new-calculation flag is set, any stored cutback speed is ignored in favour
            ' of a default.
            If .NewAirflowCalcflg Then
                If mpt = UserMemory.ProductTypes.ECM5_5 Then
                    ' ECM5_5 is the one type with its own default; the integer 1800 is converted
                    ' to the text "1800" when it is assigned.
                    txtCutbackSpeed.Text = 1800
                Else
                    txtCutbackSpeed.Text = CutbackSpeedDefault
                End If
            ElseIf Not .CutbackSpeed = "" Then
                txtCutbackSpeed.Text = .CutbackSpeed
            Else
                txtCutbackSpeed.Text = CutbackSpeedDefault
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True when any of four global flags says the motor is already running in another
    ''' tool. It is Shared and reads only those flags, so it can be called without the form's state.
    ''' </summary>
    Private Shared Function CheckIsRunning() As Boolean
        Dim Result As Boolean = False
        ' {0} is filled with the display name of whichever tool is flagged, and the same text is
        ' reused for all four checks.
        Dim MsgText As String = "It appears that the connected motor is already running in the {0}." & vbCrLf & _
                                "Stop the running motor first, and then attempt this again."
        ' The checks are independent and nothing returns early. If two flags are set, the user
        ' sees two message boxes in this order, and Result is still True.
        If Globals.App.MotorIsRunningInPWMController = True Then
            Dim msg = String.Format(MsgText, "PWM Motor Controller")
            MessageBox.Show(msg, "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Result = True
        End If

        If Globals.App.MotorIsRunningInX13Controller = True Then
            Dim msg = String.Format(MsgText, "X13 Motor Controller")
            MessageBox.Show(msg, "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Result = True
        End If

        If Globals.App.MotorIsRunningInMacroEditor = True Then
            Dim msg = String.Format(MsgText, "Macro Editor")
            MessageBox.Show(msg, "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Result = True
        End If

        If Globals.App.MotorIsRunningInEVRALIXSpaController = True Then
            Dim msg = String.Format(MsgText, "EVRALIX Spa Controller")
            MessageBox.Show(msg, "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Result = True
        End If

        ' False means none of the four flags was set; True means at least one message was shown.
        Return Result

    End Function

#End Region

End Class
