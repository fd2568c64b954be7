' Turns a UserMemoryX13 memory image into one row of the X13 configuration report.
' AddConfigFieldsRow makes a detached row from this table, has Fill copy the mode text, report
' strings, per-speed-set values and tap labels into it, and then appends the row that Fill
' returns. Fill also picks a wiring image from the entry assembly's embedded resources and stores
' its bytes in imgConnect. Inside xsdX13_Config, the name UserMemory resolves to the nested class.
' Because of that, the tap loop sees only the five speed sets, while the mode, voltage and output
' enums come from the inherited ECM_Objects.UserMemory.
Imports ECM_Objects

Partial Class xsdX13_Config

    Partial Public Class ConfigFieldsDataTable

        ''' <summary>
        ''' NewConfigFieldsRow gives a row with this table's columns that is not yet in the table,
        ''' so Fill can set every field before the row is added.
        ''' </summary>
        Public Overloads Sub AddConfigFieldsRow(ByVal eeX13 As ECM_Objects.UserMemoryX13)
            AddConfigFieldsRow(NewConfigFieldsRow.Fill(eeX13))
        End Sub


    End Class

    Partial Public Class ConfigFieldsRow

        ''' <summary>
        ''' Returns the same row, so a caller can create, fill and add it in one expression.
        ''' </summary>
        Public Function Fill(ByVal eeX13 As UserMemoryX13) As ConfigFieldsRow

            txtSerialNumber = eeX13.SerialNumberAsBase36

            ' Modes other than the three listed leave ModeStr as Nothing, and that is written to
            ' txtMode.
            Dim ModeStr As String = Nothing
            Select Case eeX13.OpMode
                Case UserMemory.OperatingMode.Variable_Speed
                    ModeStr = "Variable Speed"
                Case UserMemory.OperatingMode.Serial_Input
                    ModeStr = "Serial Input"
                Case UserMemory.OperatingMode.Discrete_Input
                    ModeStr = "Discrete Input"
            End Select
            txtMode = ModeStr

            txtVoltage = eeX13.ProgramExpectedVoltage
            txtHorsepower = eeX13.RptHorsepower
            txtTapCount = eeX13.RptNumOfTaps
            txtRotation = eeX13.RptDirOfRotation
            txtInputType = eeX13.RptInputType
            txtOutputType = eeX13.RptOutputType

            ' UserMemory here is the nested class from xsdX13_Config, so GetValues yields
            ' SpeedSet1 to SpeedSet5 (values 1 to 5) and never the other products' taps.
            For Each Tap As UserMemory.Tap In [Enum].GetValues(GetType(UserMemory.Tap))
                ' Concatenating an enum with & uses its numeric value, so SpeedSet3 addresses the
                ' column "txtDelay3". A column name that is missing makes the DataRow indexer
                ' throw.
                Me("txtDelay" & Tap) = eeX13.RptOffDelay(Tap)
                Me("txtOnDelay" & Tap) = eeX13.RptOnDelay(Tap)
                Me("txtTorque" & Tap) = eeX13.RptTorque(Tap)
                Me("txtPctOutput" & Tap) = eeX13.RptPctFullOutput(Tap)
            Next

            ' With DC input, the labels pair the taps: column 2 is shown as "Tap 2 or 3", and
            ' column 3 gets an empty label.
            If eeX13.RptInputType <> "DC" Then
                lblTap1 = "Tap 1"
                lblTap2 = "Tap 2"
                lblTap3 = "Tap 3"
                lblTap4 = "Tap 4"
                lblTap5 = "Tap 5"
            Else
                lblTap1 = "Tap 1"
                lblTap2 = "Tap 2 or 3"
                lblTap3 = ""
                ' Only the output type "T4 Out, T5 12v" keeps taps 4 and 5 separate. Any other DC
                ' output type labels column 4 "Tap 4 or 5" and blanks column 5.
                If eeX13.RptOutputType <> "T4 Out, T5 12v" Then
                    lblTap4 = "Tap 4 or 5"
                    lblTap5 = ""
                Else
                    lblTap4 = "Tap 4"
                    lblTap5 = "Tap 5"
                End If
            End If

            Dim asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly
            ' Manifest resource names are prefixed with the assembly name and a dot, so the entry
            ' assembly "App" would need the resource "App.2 Taps AC.bmp".
            Dim Stub As String = asm.GetName.Name.ToString & "."
            Dim strmImage As System.IO.Stream = Nothing

            ' Chooses the wiring image by mode, then control power source, tap count and output
            ' state. For example, Discrete_Input with AC, 3 taps and Constant_Output loads "3 Taps
            ' AC with Output.bmp", while Dynamic_Output with the same settings loads "3 Taps
            ' AC.bmp".
            Select Case eeX13.OpMode
                Case UserMemory.OperatingMode.Variable_Speed
                    strmImage = asm.GetManifestResourceStream(Stub & "variable speed.bmp")

                Case UserMemory.OperatingMode.Discrete_Input
                    ' A control power source other than AC or DC selects no resource, so strmImage
                    ' stays Nothing.
                    Select Case eeX13.ControlPowerSource
                        Case UserMemory.Ctl_Voltage.AC
                            ' A tap count outside 1 to 5 matches no case and also leaves strmImage
                            ' as Nothing.
                            Select Case eeX13.Taps
                                Case 1
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                        Case Else   'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                                Case 2
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "2 Taps AC with Output.bmp")
                                        Case Else  'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "2 Taps AC.bmp")
                                    End Select
                                Case 3
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "3 Taps AC with Output.bmp")
                                        Case Else  'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "3 Taps AC.bmp")
                                    End Select
                                Case 4
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "4 Taps AC.bmp")
                                        Case Else   'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                                Case 5
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "5 Taps AC.bmp")
                                        Case Else
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                            End Select

                        Case UserMemory.Ctl_Voltage.DC
                            Select Case eeX13.Taps
                                Case 1
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                        Case Else   'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                                Case 2
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "2 Taps DC with Output.bmp")
                                        Case Else  'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "2 Taps DC.bmp")
                                    End Select
                                Case 3
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                        Case Else  'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "3 Taps DC.bmp")
                                    End Select
                                Case 4
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                        Case Else   'UserMemory.Output_Mode.Dynamic_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                                Case 5
                                    Select Case eeX13.OutputState
                                        Case UserMemory.Output_Mode.Constant_Output
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                        Case Else
                                            strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
                                    End Select
                            End Select
                    End Select

                ' Serial_Input, and any mode other than Variable_Speed and Discrete_Input, gets
                ' the unrecognized-connection image.
                Case Else
                    strmImage = asm.GetManifestResourceStream(Stub & "unrecognized_conn.bmp")
            End Select

            ' GetManifestResourceStream returns Nothing when the resource name is not found. In
            ' that case, as in the unmatched branches above, imgConnect is left as it was.
            If strmImage IsNot Nothing Then
                Using strmImage
                    Dim data() As Byte
                    ' Sizes the buffer to the whole resource, so a stream of length 1000 gives
                    ' indexes 0 to 999.
                    ReDim data(CInt(strmImage.Length) - 1)
                    strmImage.Read(data, 0, CInt(strmImage.Length))
                    ' The column receives the raw bitmap file bytes, not a decoded image.
                    imgConnect = data
                End Using
            End If

            Return Me

        End Function

    End Class

End Class
