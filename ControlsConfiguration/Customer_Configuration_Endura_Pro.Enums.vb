' Defines private enumerations that index a grid's rows and columns and list the horsepower,
' operating mode, regulation mode and voltage choices. It also holds a radio-button handler that
' writes the selected demand units into EE only when EEIsSet is true, then refreshes the interface
' either way.
Imports ECM_Toolbox_Exception_Lib.frmExceptionHandler

Imports ECM_Objects.ECM_Application_Parameters
Imports ECM_Objects.UserMemory

Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

    ''' <summary>
    ''' Hdr (0) and Footer (8) bracket the data rows, so the parameter rows run from OnSlew (1) to
    ''' RotDir (7).
    ''' </summary>
    Private Enum GridRows
        Hdr
        OnSlew
        OffSlew
        OnDelay
        OffDelay
        Torque
        PctFullOutput
        RotDir
        Footer
    End Enum

    ''' <summary>
    ''' The five columns T1 to T5 take the values 1 to 5, between Hdr (0) and Footer (6).
    ''' </summary>
    Private Enum GridCols
        Hdr
        T1
        T2
        T3
        T4
        T5
        Footer
    End Enum

    ''' <summary>
    ''' The explicit values fix each choice to an integer from 0 to 9, with ThreeQuartersSpecial (5)
    ''' placed before ThreeQuarters (6).
    ''' </summary>
    Private Enum HorsepowerChoice
        OneThird = 0
        OneThirdSpecial = 1
        OneThirdExtraSpecial = 2
        OneHalf = 3
        OneHalfSpecial = 4
        ThreeQuartersSpecial = 5
        ThreeQuarters = 6
        ThreeQuarterExtraSpecial = 7
        One = 8
        OneSpecial = 9
    End Enum

    Private Enum OpModeChoice
        VSpd
        Serial
    End Enum

    Private Enum RegModeChoice
        Torque
        Airflow
    End Enum

    Private Enum VoltageChoice
        volt120_240
        volt277
    End Enum

    Private Sub OnDemandUnitsChaged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecPct.CheckedChanged
        'only change the demand units if the ECM settings have been set
        If EEIsSet Then

            ' CType throws if the sender is not a RadioButton.
            Dim clickedRadioButton As RadioButton = CType(sender, RadioButton)

            'update appropriate unit option only if the radio button is checked
            If clickedRadioButton.Checked Then
                ' The button is matched by its control name, and any other name leaves DemandUnits
                ' unchanged.
                Select Case clickedRadioButton.Name
                    Case rbSpecPct.Name
                        EE.DemandUnits = UnitsType.Percent
                    Case rbSpecTq.Name
                        EE.DemandUnits = UnitsType.TorqueOrAirflow
                    Case Else
                        'do nothing
                End Select
            End If
        End If

        ' This runs even when EEIsSet is false or the button was unchecked, so every
        ' CheckedChanged event refreshes the display.
        UpdateUserInterface(True)
    End Sub
End Class
