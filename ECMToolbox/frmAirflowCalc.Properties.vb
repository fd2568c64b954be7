' Partial form code that controls which motor product types cboMotorProductType offers, turns the
' horsepower combo text into an HP value, and keeps the current product type, voltage and session.
' The product-type flag setters add names to the combo, looked up in
' Globals.MainForm.MotorTypeDictionary, and some of them also remove those names. The
' MotorProductType setter pushes the chosen type into CalcConstants, the session info and the
' picture. Assigning Session selects the session's last step and refreshes the UI. Save checks the
' session info, copies the form into the model, stamps who edited it and where, writes the file
' and clears the airflow dirty flag.
Imports System.Globalization
Imports ECM_Objects.ZALVOLOR.Airflow
Imports ECM_Objects.UserMemory

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Only the flag is stored here and in AllowCCFM2_DECStar below; neither setter touches
    ''' cboMotorProductType, unlike the product-type setters that follow.
    ''' </summary>
    Public Property AllowCCFM2_5_0 As Boolean
        Get
            Return allow5P0_Cfm2
        End Get
        Set(value As Boolean)
            allow5P0_Cfm2 = value
        End Set
    End Property

    Public Property AllowCCFM2_DECStar As Boolean
        Get
            Return allowDECStar_Cfm2
        End Get
        Set(value As Boolean)
            allowDECStar_Cfm2 = value
        End Set
    End Property

    ''' <summary>
    ''' Each setter in this group keeps the flag and the combo list in step: True adds the type's
    ''' display name and False removes it.
    ''' </summary>
    Public Property AllowAirflowFunctions_42fr As Boolean
        Get
            Return allow42fr
        End Get
        Set(value As Boolean)
            allow42fr = value
            If value Then
                ' The Contains check keeps a repeated True from adding the name twice. New names
                ' go to the end, so the order of the combo items follows the order in which these
                ' setters are set True.
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_42fr).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_42fr).Name)
            Else
                ' Removing a name that is not in the list does nothing, so setting False twice
                ' does no harm.
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_42fr).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_3_0 As Boolean
        Get
            Return allow3P0
        End Get
        Set(value As Boolean)
            allow3P0 = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_3_0).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_3_0).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_3_0).Name)
            End If
        End Set
    End Property
    Public Property AllowAirflowFunctions_59 As Boolean
        Get
            Return allow59
        End Get
        Set(value As Boolean)
            allow59 = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9).Name)
            End If
        End Set
    End Property
    Public Property AllowAirflowFunctions_CR59_ICE As Boolean
        Get
            Return allowCR59ICE
        End Get
        Set(value As Boolean)
            allowCR59ICE = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9_CR_ICE).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9_CR_ICE).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_9_CR_ICE).Name)
            End If
        End Set
    End Property
    Public Property AllowAirflowFunctions_5_0 As Boolean
        Get
            Return allow5P0
        End Get
        Set(value As Boolean)
            allow5P0 = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_0).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_0).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.stdX13_5_0).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_DEC_Star As Boolean
        Get
            Return allowDECStar
        End Get
        Set(value As Boolean)
            allowDECStar = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.DEC_Star).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.DEC_Star).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.DEC_Star).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_FENVOVEL As Boolean
        Get
            Return allowFENVOVEL
        End Get
        Set(value As Boolean)
            allowFENVOVEL = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.FENVOVEL_GE).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.FENVOVEL_GE).Name)
            Else
                cboMotorProductType.Items.Remove(Globals.MainForm.MotorTypeDictionary(ProductTypes.FENVOVEL_GE).Name)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting False only clears the flag. Unlike the 42fr, 3.0, 5.9, CR59 ICE, 5.0, DEC Star and
    ''' FENVOVEL setters, this one does not remove an entry that is already listed.
    ''' </summary>
    Public Property AllowAirflowFunctions_DEC_Star_EVRALIX As Boolean
        Get
            Return allowDECStarEVRALIX
        End Get
        Set(value As Boolean)
            allowDECStarEVRALIX = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.DEC_Star_EVRALIX).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.DEC_Star_EVRALIX).Name)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the DEC Star EVRALIX setter, this one and the EON Plus, EON C and MPT 29 setters only
    ''' add names. False clears the flag but leaves any listed name in the combo.
    ''' </summary>
    Public Property AllowAirflowFunctions_SyMAX_i56 As Boolean
        Get
            Return allowSyMax
        End Get
        Set(value As Boolean)
            allowSyMax = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.SyMaxI56).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.SyMaxI56).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_EON_Plus As Boolean
        Get
            Return allowEonPlus
        End Get
        Set(value As Boolean)
            allowEonPlus = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.EON_Plus).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.EON_Plus).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_EON_C As Boolean
        Get
            Return allowEonC
        End Get
        Set(value As Boolean)
            allowEonC = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.EON_C).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.EON_C).Name)
            End If
        End Set
    End Property

    Public Property AllowAirflowFunctions_MPT_29 As Boolean
        Get
            Return allowMPT_29
        End Get
        Set(value As Boolean)
            allowMPT_29 = value
            If value Then
                If Not cboMotorProductType.Items.Contains(Globals.MainForm.MotorTypeDictionary(ProductTypes.MPT_29).Name) Then cboMotorProductType.Items.Add(Globals.MainForm.MotorTypeDictionary(ProductTypes.MPT_29).Name)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only ProdType, so the type has to be set through this property. Code that
    ''' writes CalcConstants.ProductType or Session.Info directly would leave the two out of step.
    ''' </summary>
    Public Property MotorProductType() As ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As ProductTypes)
            ProdType = value
            Me.CalcConstants.ProductType = value
            ' The session or its info may not exist yet, for example before a session is assigned.
            ' In that case the value is kept only on the form and in CalcConstants.
            If Session IsNot Nothing AndAlso Session.Info IsNot Nothing Then Session.Info.MotorProductType = value
            ' The picture is refreshed on every assignment, even when the value is unchanged.
            UpdateImage(value)
        End Set
    End Property

    Public Property Voltage() As MotorVoltageType
        Get
            Return _voltage
        End Get
        Set(ByVal value As MotorVoltageType)
            _voltage = value
        End Set
    End Property

    ''' <summary>
    ''' The value is worked out again on each read from the text now shown in cboHorsepower, so it
    ''' follows whatever the user has typed or selected. It goes through a fixed table of exact
    ''' labels.
    ''' </summary>
    Public ReadOnly Property Horsepower As HP
        Get
            ' Several labels map to one HP value. For example, "1/3", "One Third" and "1/3 (Up to
            ' 1200 RPM)" all return HP.oneThird.
            Select Case cboHorsepower.Text
                Case "One Third"
                    Return HP.oneThird
                Case "1/10"
                    Return HP.oneTenth
                Case "1/15"
                    Return HP.oneFifteenth
                Case "1/6"
                    Return HP.oneSixth
                Case "1/3"
                    Return HP.oneThird
                Case "1/2"
                    Return HP.oneHalf
                Case "3/4"
                    Return HP.threeFourths
                Case "1"
                    Return HP.one
                Case "1/3 (Up to 1200 RPM)"
                    Return HP.oneThird
                Case "1/3 (Up to 1800 RPM)"
                    Return HP.oneThird_1800
                ' This 2700 RPM label returns the same value as the 1800 RPM one above. It
                ' therefore gets the same torque table row in MaxTorque.
                Case "1/3 Up to 2700 RPM (15 Oz-Ft)"
                    Return HP.oneThird_1800
                Case "1/3 (Up to 1800 RPM - CE only)"
                    Return HP.oneThird_CE_Only
                Case "1/2 (Up to 1200 RPM)"
                    Return HP.oneHalf
                Case "1/2 (Up to 1800 RPM)"
                    Return HP.oneHalf_1800
                Case "3/4 (Up to 1200 RPM - Short Stack)"
                    Return HP.threeFourths
                Case "3/4 (Up to 1200 RPM - Long Stack)"
                    Return HP.threeFourths_LongStack
                ' This 1050 RPM label returns the same value as the long stack 1200 RPM label.
                Case "3/4 Up to 1050 RPM (64 Oz-Ft)"
                    Return HP.threeFourths_LongStack
                Case "3/4 (Up to 1800 RPM)"
                    Return HP.threeFourths_1800
                Case "1 (Up to 1200 RPM)"
                    Return HP.one
                Case "1 (Up to 1800 RPM)"
                    Return HP.one_1800
                ' As with the 1/3 and 3/4 labels, this 2000 RPM label shares the 1800 RPM value.
                Case "1 Up to 2000 RPM (41 Oz-Ft)"
                    Return HP.one_1800
                Case "1 Up to 1200 RPM (75 Oz-Ft)"
                    Return HP.one_HiTorque
                Case "One Half"
                    Return HP.oneHalf
                Case "Three Fourths"
                    Return HP.threeFourths
                Case "One"
                    Return HP.one
                Case "One Fifth"
                    Return HP.oneFifth
                Case "One Tenth"
                    Return HP.oneTenth
                Case "One Fifteenth"
                    Return HP.oneFifteenth
                Case "One Sixth"
                    Return HP.oneSixth
                Case "1/8"
                    Return HP.oneEight
                Case "1/8 (Up to 1800 RPM)"
                    Return HP.oneEight_1800
                Case "1/4"
                    Return HP.oneQuarter
                Case "1/4 (Up to 1800 RPM)"
                    Return HP.oneQuarter_1800
                ' Empty or unknown text, such as a label missing from this table, falls through to
                ' HP.one. Any calculation then quietly treats it as 1 HP.
                Case Else
                    Return HP.one
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Computed on every read from the current Horsepower and the table in
    ''' CalcConstants.CurrentTorqueTable. A change to either the combo text or the product's torque
    ''' table changes the result.
    ''' </summary>
    Public ReadOnly Property MaxTorque As Double
        Get
            Return Globals.App.GetFullOutputTorque(Horsepower, CalcConstants.CurrentTorqueTable.Table)
        End Get
    End Property


    ''' <summary>
    ''' The value must not be Nothing, because the setter reads its SessionSteps right away.
    ''' </summary>
    Public Property Session As Session
        Get
            Return mSession
        End Get
        Set(value As Session)
            mSession = value

            ' With 3 steps the current index becomes 2, the last step. With no steps the index
            ' keeps whatever the session already had.
            If mSession.SessionSteps.Count > 0 Then mSession.CurrentSessionStepIndex = mSession.SessionSteps.Count - 1
            ' The refresh comes after the index is set, so the UI shows the last step of the new
            ' session.
            UpdateUI()
        End Set
    End Property

    ''' <summary>
    ''' Returns False if validation fails, after a "Save Error" box, or if any exception occurs,
    ''' after a message box. Returns True only after SessionFileManager.Save has returned.
    ''' </summary>
    Public Function Save(ByVal Path As String) As Boolean
        Dim SessionManager As New SessionFileManager
        Try

            'Sanity Check: All required information is needed in order to load the file.
            If SessionInfoIsValid() = False Then
                ' The file is not written and the form data is not copied into the model, so the
                ' session stays as it was before the call.
                MessageBox.Show(SessionInfoValidationError, "Save Error", MessageBoxButtons.OK)
                Return False
            End If

            'Save form data into model.
            SaveDataToObjModel()

            ' The invariant culture makes the stored text independent of the user's regional
            ' settings. The time itself is local time, not UTC.
            mSession.Info.LastEdited = Now.ToString(CultureInfo.InvariantCulture)
            mSession.Info.EditedBy = Environment.UserName
            mSession.Info.Workstation = Environment.MachineName

            'Save the file.
            SessionManager.Save(mSession, Path)

            ' The flag is cleared only after a successful write. After a validation failure or an
            ' exception it keeps its previous value, so the data still counts as unsaved.
            Globals.DirtyFlagAirFlow = False
            Return True

        Catch ex As Exception
            ' The exception is shown and swallowed, so the caller finds out only from the False
            ' return.
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

End Class
