' Lets the user edit how a PWM (or 0-10 Vdc) input maps duty cycle to a speed or torque demand
' stored in a UserMemory object. UpdateUserInterface reads the turn-off and turn-on bytes and the
' MinDemand/MaxDemand slots from m_EE. It fills the duty-cycle and demand text boxes, sets the
' inverted-signal box and redraws the chart, and it runs whenever a non-null EE is assigned or the
' mode, units, signal type, inversion or motor-off setting changes. Each text box's Validating
' handler rejects bad input with a message box, and its Validated handler writes the value into
' m_EE. Guarded by bolValidating, it then re-runs the sibling handlers so the dependent points are
' recomputed before the refresh. Duty cycles are stored as bytes on a 0-255 scale, and for an
' inverted signal the EE MinDemand slot holds the UI's max demand and MaxDemand holds its min.
Imports ECM_Objects.UserMemory
Imports ECM_Objects
Imports C1.Win.C1Chart

''' -----------------------------------------------------------------------------
''' <summary>
''' Control used to configure the PWM Signal.
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class Ctl_Configure_PWMSignal

#Region " Constants "

    ' Format constants:
    Private Const PCT_FORMAT As String = "0.##"
    ''' <summary>
    ''' SP_FORMAT prints RPM values with no decimals in ValidateSpeed messages, while PCT_FORMAT
    ''' shows duty cycles and torque demands with up to two decimals, so 19.6078 becomes "19.61".
    ''' </summary>
    Private Const SP_FORMAT As String = "0"
    Private Const TQ_FORMAT As String = "0.##"

    'Speed Constants:
    Private Const MinSpeed As Single = 200
    ''' <summary>
    ''' MinSpeed is the floor ValidateSpeed enforces, and MaxSpeed is the chart's speed-axis ceiling
    ''' for motors of 6 horsepower or less. Several handlers declare locals named MinSpeed and
    ''' MaxSpeed that shadow these constants inside those methods.
    ''' </summary>
    Private Const MaxSpeed As Single = 1200

    'Duty Cycle Constants:
    Private MaxDutyCycle As Integer = 100

    'High speed constants
    Private Const MaxSpeedForHSMotor As Single = 1800

    'Minimum difference between any 2 parameter used to calculate the slop
    Private MinSpeedDifference As Double = 0.004
    ''' <summary>
    ''' Computed once at field initialisation as 1 + 0.004 = 1.004. The validators below apply the
    ''' literal factor 0.996 (1 - 0.004) to keep the same 0.4% gap.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
    Private MinDutyCycleDifference As Integer = 1

#End Region 'Constants

#Region " Member Variables "

    ' Expose a public property to set and get the EE object.
    '------------------------------------------------------
    Private WithEvents m_EE As ECM_Objects.UserMemory

    Private ReadingFromEE As Boolean = False
    Private EnableUIUpdates As Boolean

    Private InitMMap As Boolean = True

#End Region ' Member Variables 

#Region " Public Attributes "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Sets/Gets the UserMemory (EE Config) object.
    ''' </summary>
    ''' <value>A <code>ECM_Objects.UserMemory</code> object.</value>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.Category("Contoso")> _
    Public Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemory)
            ' A null value is ignored and the previous object stays in place.
            If Not (Value Is Nothing) Then
                ' _IsLoading stays true for the whole refresh, so StoreValues returns at once if
                ' it is called while the boxes are being filled from the new object.
                _IsLoading = True
                ' Initialize the internal EE object.
                m_EE = Value
                ' Initialize the interface.
                '--------------------------
                UpdateUserInterface(m_EE.OpMode)
                _IsLoading = False
            End If
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property

#End Region ' Public Attributes

#Region " Private Attributes "

    Dim VarSpeedMin As Double
    Dim VarSpeedMax As Double
    ''' <summary>
    ''' Chooses what the demand axis means, starting as Speed, and only ChangeControlMode changes
    ''' it. It drives the format strings, unit labels, chart range and how GetSpeed converts a
    ''' stored demand byte.
    ''' </summary>
    Dim regMode As ECM_Objects.UserMemory.RegulationMode = RegulationMode.Speed
    Dim UserSelectedDemandUnits As UnitsType


    ''' <summary>
    ''' Re-entrancy guard. Each Validated handler sets it before calling its siblings and clears it
    ''' afterwards, so the nested handlers skip their own cascade instead of calling each other
    ''' endlessly.
    ''' </summary>
    Dim bolValidating As Boolean = False
    ''' <summary>
    ''' Friend so other code in the assembly can read or set it, and StoreValues exits while it is
    ''' true.
    ''' </summary>
    Friend _IsLoading As Boolean = False

#End Region ' Private Attributes

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        '----------------------------------------------------
        Me.InitializeComponent()

        ' Init internal EE object to an empty EE value.
        '----------------------------------------------
        Call Initialize()

    End Sub 'New 

#End Region 'Constructors 

#Region " Private Methods "

    ''' <summary>
    ''' Picks the chart's speed ceiling: 1800 RPM for motors over 6 horsepower, 1200 otherwise. The
    ''' cast needs m_EE to be a UserMemoryXterior.
    ''' </summary>
    Private Function MaxSpeedForMotor() As Single
        Dim Return_MaxSpeedForMotor As Single = MaxSpeed

        If CType(m_EE, ECM_Objects.UserMemoryXterior).Horsepower > 6 Then
            Return_MaxSpeedForMotor = MaxSpeedForHSMotor
        Else
            Return_MaxSpeedForMotor = MaxSpeed
        End If

        Return Return_MaxSpeedForMotor
    End Function

    ''' <summary>
    ''' Refreshes only on an actual change, so repeating the current mode does not redraw.
    ''' </summary>
    Public Sub ChangeControlMode(ByVal Value As RegulationMode)

        If Value <> regMode Then
            regMode = Value
            UpdateUserInterface(m_EE.OpMode)
        End If
    End Sub

    ''' <summary>
    ''' Also writes the units into m_EE.DemandUnits, which txtMaxSpeed_Validating uses to convert
    ''' the upper demand limit. The refresh then relabels the units and rescales the chart.
    ''' </summary>
    Public Sub ChangeTorqueUnits(ByVal Value As UnitsType)

        If Value <> UserSelectedDemandUnits Then
            UserSelectedDemandUnits = Value
            m_EE.DemandUnits = Value
            UpdateUserInterface(m_EE.OpMode)
        End If
    End Sub

    ''' <summary>
    ''' Enforces a 0.4% gap between the min and on duty cycles on the side that matches the signal
    ''' direction. For a normal signal with On = 50, Min must be below 49.8. For an inverted signal
    ''' with Min = 80, On must be below 79.68. Both boxes are converted directly, so they must hold
    ''' numbers.
    ''' </summary>
    Private Function ValidateDutyCycles() As Boolean
        Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
        Dim OnDutyCycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)

        If chkInvertedSignal.Checked Then
            If OnDutyCycle >= (MinDutyCycle * 0.996) Then
                Return False
            End If
        Else
            If MinDutyCycle >= (OnDutyCycle * 0.996) Then
                Return False
            End If
        End If
        Return True
    End Function

#Region " txtMinDC events "
    Private Sub txtMinDC_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDutyCycle.Validating
        ' The numeric test comes first because everything after it converts the text boxes to
        ' Double.
        If (Not IsNumeric(txtMinDutyCycle.Text)) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
            Dim OnDutyCycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)
            ' The local MaxDutyCycle, MinSpeed and MaxSpeed shadow the field and constants of the
            ' same names for the rest of this block.
            Dim MaxDutyCycle As Double = Convert.ToDouble(txtMaxDutyCycle.Text)

            Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
            Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)

            ' Only negative values are rejected here, so zero passes this test.
            If (MinDutyCycle < 0) Then
                MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            Else
                'Validate duty cycles
                If Not ValidateDutyCycles() Then
                    If chkInvertedSignal.Checked = True Then
                        MessageBox.Show("On duty cycle must be less than min duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Min duty cycle must be less than on duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    e.Cancel = True
                    ' Leaves before the intercept check, which needs a valid duty-cycle pair.
                    Exit Sub
                End If

                'Check to see if an increase in duty cycle will affect the program intercept
                If (CType(EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(ECM_Objects.UserMemory.GetYAxisIntercept(MinDutyCycle, MinSpeed, MaxDutyCycle, MaxSpeed)) < 0) Then
                    ' Reached when GetYAxisIntercept, fed the min duty cycle with min demand and
                    ' the max duty cycle with max demand, gives a value that ProperDemandInByte
                    ' turns into a negative byte. A negative byte is treated as min demand falling
                    ' out of spec, so the edit is cancelled.
                    MessageBox.Show("Min duty cycle puts min demand out of spec. You must increase min demand first.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the new min duty cycle as the turn-off byte. It then recomputes the demand for the
    ''' level that byte belongs to: MinDemand for a normal signal, MaxDemand when inverted.
    ''' </summary>
    Private Sub txtMinDC_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinDutyCycle.Validated
        ' This MinSpeed is read from the on-demand box, not from txtMinSpeed.
        Dim MinSpeed As Double = Convert.ToDouble(txtOnSpeed.Text)
        Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)

        Dim PWMDemandLvl As PWMDemandLevel

        If chkInvertedSignal.Checked Then
            'In the insulated EE object, the PWMMinDemand is the PWMDemand when the PWM signal is Off
            m_EE.PWMTurnOffPoint = Convert.ToInt16((100 - Convert.ToDouble(txtMinDutyCycle.Text)) * 255 / 100)
            PWMDemandLvl = PWMDemandLevel.MaxDemand
        Else
            'In the insulated EE object, the PWMMinDemand is the PWMDemand when the PWM signal is Off
            m_EE.PWMTurnOffPoint = Convert.ToInt16(Convert.ToDouble(txtMinDutyCycle.Text) * 255 / 100)
            PWMDemandLvl = PWMDemandLevel.MinDemand
        End If

        CType(m_EE, ECM_Objects.UserMemoryXterior).UpdateSpeedRange(MinSpeed, SpeedInRPM(PWMDemandLvl))
        ' MaxDutyCycle here is the Integer field (100), not a text box value. GetYAxisIntercept
        ' gets the turn-on percentage paired with the on demand and 100 paired with max demand.
        ' CInt rounds the result to whole units before ProperDemandInByte converts it to a byte.
        m_EE.PWMDemand(PWMDemandLvl) = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(CInt(ECM_Objects.UserMemory.GetYAxisIntercept(ValueAsPct(m_EE.PWMTurnOnPoint), MinSpeed, MaxDutyCycle, MaxSpeed)))

        ' When the form raises this event directly, min demand is re-validated and stored so it
        ' follows the new duty cycle, then everything is refreshed. The nested calls use fresh
        ' event args whose Cancel flag is not read here, so a nested failure surfaces only as its
        ' message box or rewritten text.
        If Not bolValidating Then
            Dim eArgs As New System.EventArgs
            Dim veArgs As New System.ComponentModel.CancelEventArgs(False)
            bolValidating = True
            txtMinSpeed_Validating(sender, veArgs)
            txtMinSpeed_Validated(sender, eArgs)
            UpdateUserInterface(m_EE.OpMode)
            bolValidating = False
        End If
    End Sub
#End Region ' txtMinDC events

#Region " txtOnDC events "

    ''' <summary>
    ''' Only the 100% upper limit is checked here, and the lower side comes from ValidateDutyCycles
    ''' comparing against the min duty cycle.
    ''' </summary>
    Private Sub txtOnDC_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDutyCycle.Validating
        If (Not IsNumeric(txtOnDutyCycle.Text)) Then
            MessageBox.Show("Duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        ElseIf Convert.ToDouble(txtOnDutyCycle.Text) > 100 Then
            MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            If Not ValidateDutyCycles() Then
                If chkInvertedSignal.Checked = True Then
                    MessageBox.Show("On duty cycle must be less than min duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Min duty cycle must be less than on duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the on duty cycle as the turn-on byte. 60% gives 153 for a normal signal and
    ''' (100-60)*255/100 = 102 when inverted.
    ''' </summary>
    Private Sub txtOnDC_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOnDutyCycle.Validated
        If Not chkInvertedSignal.Checked Then
            'In the insulated EE object, the PWMMaxDemand is the PWMDemand when the PWM signal is On
            m_EE.PWMTurnOnPoint = CShort(Convert.ToDouble(txtOnDutyCycle.Text) * 255 / 100)
        Else
            m_EE.PWMTurnOnPoint = (100 - Convert.ToDouble(txtOnDutyCycle.Text)) * 255 / 100
        End If

        ' A changed on point moves the line that max demand sits on, so max demand is re-validated
        ' and stored before the refresh.
        If Not bolValidating Then
            Dim eArgs As New System.EventArgs
            Dim veArgs As New System.ComponentModel.CancelEventArgs(False)
            bolValidating = True
            txtMaxSpeed_Validating(sender, veArgs)
            txtMaxSpeed_Validated(sender, eArgs)
            UpdateUserInterface(m_EE.OpMode)
            bolValidating = False
        End If


    End Sub

#End Region ' txtOnDC events

#Region " txtMinSpeed events "

    ''' <summary>
    ''' Demand text uses no decimals in speed mode and PCT_FORMAT in torque mode, and DispDigit
    ''' carries that choice into any value this handler writes back.
    ''' </summary>
    Private Sub txtMinSpeed_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinSpeed.Validating
        If (Not IsNumeric(txtMinSpeed.Text)) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
            Dim OnDutyCycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)
            Dim MaxDutyCycle As Double = Convert.ToDouble(txtMaxDutyCycle.Text)

            Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
            Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)
            Dim DispDigit As String = "0"
            If regMode = RegulationMode.Torque Then
                DispDigit = PCT_FORMAT
            End If

            ' Min demand must sit 0.4% below max, so with max 1000 it must be under 996.
            If MinSpeed >= (MaxSpeed * 0.996) Then
                MessageBox.Show("Min demand must be less than the max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            Else
                'Validate duty cycles
                If Not ValidateDutyCycles() Then
                    If chkInvertedSignal.Checked = True Then
                        MessageBox.Show("On duty cycle must be less than min duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Min duty cycle must be less than on duty cycle by 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    e.Cancel = True
                Else
                    Dim dblIntercept As Double
                    ' For an inverted signal the 0 and 100 duty-cycle arguments next to MaxSpeed
                    ' swap places.
                    If chkInvertedSignal.Checked Then
                        dblIntercept = ECM_Objects.UserMemory.GetIntercetion(MinDutyCycle, MinSpeed, 0, MaxSpeed, 100)
                    Else
                        dblIntercept = ECM_Objects.UserMemory.GetIntercetion(MinDutyCycle, MinSpeed, 100, MaxSpeed, 0)
                    End If

                    ' A negative result does not cancel the edit. Instead the box is overwritten
                    ' with a value computed from the stored turn-off byte and the current max
                    ' demand.
                    If (dblIntercept < 0) Then
                        'Changing the min speed will change this intercept. So we use the original speed to return the original intercept.
                        txtMinSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, 0, 255, MaxSpeed, m_EE.PWMTurnOffPoint), DispDigit)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores min demand into the EE slot it belongs to, which is MaxDemand when inverted. It first
    ''' updates the speed range with the value currently stored in that slot.
    ''' </summary>
    Private Sub txtMinSpeed_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinSpeed.Validated

        Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
        Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)

        Dim PWMDemandLvl As PWMDemandLevel

        If chkInvertedSignal.Checked Then
            PWMDemandLvl = PWMDemandLevel.MaxDemand
        Else
            PWMDemandLvl = PWMDemandLevel.MinDemand
        End If
        'Insure that the demand in EE is correct 
        CType(m_EE, ECM_Objects.UserMemoryXterior).UpdateSpeedRange(MinSpeed, SpeedInRPM(PWMDemandLvl))

        Dim dblSpeed As Double
        ' The normal branch passes the field MaxDutyCycle (100) where the inverted branch passes
        ' the literals 0 and 100.
        If chkInvertedSignal.Checked Then
            dblSpeed = ECM_Objects.UserMemory.GetIntercetion(Convert.ToDouble(txtMinDutyCycle.Text), MinSpeed, 0, MaxSpeed, 100)
        Else
            dblSpeed = ECM_Objects.UserMemory.GetIntercetion(Convert.ToDouble(txtMinDutyCycle.Text), MinSpeed, MaxDutyCycle, MaxSpeed, 0)
        End If

        m_EE.PWMDemand(PWMDemandLvl) = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(dblSpeed)

        ' Moving min demand changes the slope, so the max side is rechecked and stored, then the
        ' screen is refreshed.
        If Not bolValidating Then
            Dim eArgs As New System.EventArgs
            Dim veArgs As New System.ComponentModel.CancelEventArgs(False)
            bolValidating = True
            txtMaxSpeed_Validating(sender, veArgs)
            txtMaxSpeed_Validated(sender, eArgs)
            UpdateUserInterface(m_EE.OpMode)
            bolValidating = False
        End If
    End Sub

#End Region ' txtMinSpeed events

#Region " txtMaxSpeed events "

    ''' <summary>
    ''' Holds txtMaxSpeed's value from when it gained focus. txtMaxSpeed_Validating applies its
    ''' range limits only when the text differs from it.
    ''' </summary>
    Dim _MaxDemandPreviousValue As Double

    Private Sub txtMaxSpeed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxSpeed.Enter
        ' Converted on entry, so the box must hold a number. UpdateUserInterface writes a
        ' formatted number there on every refresh.
        _MaxDemandPreviousValue = Convert.ToDouble(txtMaxSpeed.Text.Trim)
    End Sub

    Private Sub txtMaxSpeed_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxSpeed.Validating
        If (Not IsNumeric(txtMaxSpeed.Text)) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else

            Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
            Dim OnDutyCycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)
            Dim MaxDutyCycle As Double = Convert.ToDouble(txtMaxDutyCycle.Text)

            Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
            Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)

            Dim DispDigit As String = "0"
            If regMode = RegulationMode.Torque Then
                DispDigit = PCT_FORMAT
            End If

            Dim mEE As ECM_Objects.UserMemoryXterior
            mEE = CType(m_EE, ECM_Objects.UserMemoryXterior)


            'Validating the speed similar to min demand in trilogy application.
            If _MaxDemandPreviousValue <> MaxSpeed Then
                ' The range limits run only when the value differs from the one captured on Enter.
                If MaxSpeed < 0.0 Then
                    MessageBox.Show("Max demand must be >= 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Out-of-range input is replaced by the nearest limit and the edit is
                    ' cancelled, so focus stays in the box with a valid value already filled in.
                    txtMaxSpeed.Text = "0"
                    e.Cancel = True
                    Exit Sub
                End If

                Dim dblMaxDemand As Single

                'We need to find out what the torque units are. This will let us find out the maximum demand possible
                dblMaxDemand = mEE.ConvertDemand(mEE.DemandMaxOriginal, UnitsType.DISPLACEMENT, mEE.DemandUnits)
                ' The limit is DemandMaxOriginal converted from displacement into the currently
                ' selected units, so it follows ChangeTorqueUnits.
                If MaxSpeed > dblMaxDemand Then
                    MessageBox.Show("Max demand must be a number <= " & dblMaxDemand.ToString, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtMaxSpeed.Text = dblMaxDemand.ToString
                    e.Cancel = True
                    Exit Sub

                End If
            End If

            ' Same 0.4% rule as the min side: max 1000 needs min below 996.
            If MinSpeed >= (MaxSpeed * 0.996) Then
                MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            Else
                ' Only the normal signal gets the intercept check, because in the inverted chart
                ' max demand sits at duty cycle 0.
                If Not chkInvertedSignal.Checked Then
                    ' The speed range is updated before the intercept test, so it has already
                    ' changed even if the edit is then cancelled.
                    mEE.UpdateSpeedRange(MaxSpeed, SpeedInRPM(PWMDemandLevel.MaxDemand))

                    'Check to see if MaxDemand puts the MinDemand at 0 or less out of spec
                    If mEE.ProperDemandInByte(ECM_Objects.UserMemory.GetYAxisIntercept(MinDutyCycle, MinSpeed, MaxDutyCycle, MaxSpeed)) < 0 Then
                        'Changing the max speed will change this intercept. So we use the original speed to return the original intercept.
                        txtMaxSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, 0, m_EE.PWMTurnOffPoint, MinSpeed, 255), DispDigit)
                        MessageBox.Show("Max demand puts min demand out of spec. You must increase min demand first.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For an inverted signal the UI's max demand is stored in the MinDemand slot. Afterwards min
    ''' demand and the on point are recomputed, since both depend on the max end of the line.
    ''' </summary>
    Private Sub txtMaxSpeed_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxSpeed.Validated

        Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
        Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)

        'Insure that the demand in EE is correct 
        If chkInvertedSignal.Checked Then
            CType(m_EE, ECM_Objects.UserMemoryXterior).UpdateSpeedRange(MaxSpeed, SpeedInRPM(PWMDemandLevel.MinDemand))
            m_EE.PWMDemand(PWMDemandLevel.MinDemand) = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(MaxSpeed)
        Else
            CType(m_EE, ECM_Objects.UserMemoryXterior).UpdateSpeedRange(MaxSpeed, SpeedInRPM(PWMDemandLevel.MaxDemand))
            m_EE.PWMDemand(PWMDemandLevel.MaxDemand) = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(MaxSpeed)
        End If


        If Not bolValidating Then
            Dim eArgs As New System.EventArgs
            Dim veArgs As New System.ComponentModel.CancelEventArgs(False)
            bolValidating = True
            txtMinSpeed_Validating(sender, veArgs)
            txtMinSpeed_Validated(sender, eArgs)
            txtOnDC_Validating(sender, veArgs)
            txtOnDC_Validated(sender, eArgs)
            UpdateUserInterface(m_EE.OpMode)
            bolValidating = False
        End If

    End Sub

#End Region ' txtMaxSpeed events

    ''' <summary>
    ''' Passes a demand through ProperDemandInByte. Assigning m_EE to a UserMemoryXterior variable
    ''' needs it to be of that type.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        Dim mEE As ECM_Objects.UserMemoryXterior
        mEE = m_EE

        Return mEE.ProperDemandInByte(demandInDisp)
    End Function

    ''' <summary>
    ''' Setting Enabled on the control disables every child input with it.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Any text other than "0-10 Vdc" counts as PWM.
    ''' </summary>
    Private Sub cboSignalType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSignalType.SelectedValueChanged
        ' Are we telling the ECM that we are going to use PWM signal or 0-10 Vdc signal to control the engine?
        If cboSignalType.Text = "0-10 Vdc" Then
            m_EE.OpMode = ECM_Objects.UserMemory.OperatingMode.ModeVoltageControl
        Else
            If m_EE.OpMode <> ECM_Objects.UserMemory.OperatingMode.ModePWM Then
                ' The Operating Mode will be changed when we set the constant speed demand isochronous so we don't want to change it to ModePWM right now.
                m_EE.OpMode = ECM_Objects.UserMemory.OperatingMode.ModeNormal
            End If
        End If

        UpdateUserInterface(m_EE.OpMode)
    End Sub

    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged
        ' Enum.Parse treats the combo text as a member name of Rotation_Direction, so the list
        ' items must match member names exactly, or Parse throws.
        m_EE.PWMRotation = [Enum].Parse(GetType(ECM_Objects.UserMemory.Rotation_Direction), cboRotDir1.Text)
    End Sub

    ''' <summary>
    ''' Only indices 0 and 1 map to a range, so any other index, such as -1 with nothing selected,
    ''' leaves the stored range unchanged. This order matches UpdateUserInterface, which selects 0
    ''' for Low and 1 for High.
    ''' </summary>
    Private Sub cboSignalFrequency_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.SelectedValueChanged
        Dim mEE As ECM_Objects.UserMemoryXterior
        mEE = m_EE

        With cboSignalFrequency
            Select Case .SelectedIndex
                Case 0 : mEE.PWMFrequencyRange = PWM_Frequency_Range.Low
                Case 1 : mEE.PWMFrequencyRange = PWM_Frequency_Range.High
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Redraws from the text boxes, not from m_EE, so it must run after they are filled. It builds
    ''' two polygons that start and end on the X axis so each area closes: "Off" covers the band
    ''' between the min and on duty cycles, and "On" covers the rest.
    ''' </summary>
    Private Sub UpdateChart()

        Dim arrOpenPoint() As PointF
        Dim arrClosePoint() As PointF

        With ChartDemand
            .ChartType = Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"

            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside

            Select Case regMode
                Case RegulationMode.Torque : .YAxisTitle = "Torque"
                Case RegulationMode.Speed : .YAxisTitle = "Speed (RPM)"
            End Select

            .ToolTip.Enabled = True
        End With

        With ChartDemand.ChartArea
            Select Case regMode
                Case RegulationMode.Torque
                    ' In torque mode the axis tops out at 100 for percent units and at the motor's
                    ' max torque otherwise. Speed mode uses MaxSpeedForMotor.
                    If UserSelectedDemandUnits = UnitsType.PERCENT Then
                        .AxisY.Max = CType(100, Double)
                    Else
                        .AxisY.Max = CType(m_EE, ECM_Objects.UserMemoryXterior).GetMaxTorque
                    End If
                Case RegulationMode.Speed
                    .AxisY.Max = CType(MaxSpeedForMotor(), Double)
            End Select

            .AxisY.Min = CType(0, Double)
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside

            .AxisY.Origin = 0.0

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.Origin = 0.0

            'The are will be the duty cycle, so 0 to 100%
            .AxisX.Min = 0.0
            .AxisX.Max = 100
        End With


        'Clear out any data that is presently there
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()

        ' Normal example with Min 10%, On 20%, Max 100% and demands 300, 400, 1000: Off is
        ' (10,0),(10,300),(20,400),(20,0) and On is (20,0),(20,400),(100,1000),(100,0). For an
        ' inverted signal the On band starts at duty cycle 0, or 1 when the motor is off at zero
        ' duty cycle, at max-demand height, and the Off band runs from the on to the min duty
        ' cycle.
        If Not chkInvertedSignal.Checked Then
            'Open part of the curve
            arrOpenPoint = New PointF() _
            {New PointF(Convert.ToSingle(txtMinDutyCycle.Text), 0), _
            New PointF(Convert.ToSingle(txtMinDutyCycle.Text), _
                       Convert.ToSingle(txtMinSpeed.Text)), _
            New PointF(Convert.ToSingle(txtOnDutyCycle.Text), _
                       Convert.ToSingle(txtOnSpeed.Text)), _
            New PointF(Convert.ToSingle(txtOnDutyCycle.Text), 0)}

            'Closed part of the curve
            arrClosePoint = New PointF() _
            {New PointF(Convert.ToSingle(txtOnDutyCycle.Text), 0), _
            New PointF(Convert.ToSingle(txtOnDutyCycle.Text), _
                       Convert.ToSingle(txtOnSpeed.Text)), _
            New PointF(Convert.ToSingle(txtMaxDutyCycle.Text), _
                       Convert.ToSingle(txtMaxSpeed.Text)), _
            New PointF(Convert.ToSingle(txtMaxDutyCycle.Text), 0)}
        Else
            'Closed part of the curve
            If Not chkMotorOff.Checked Then
                arrClosePoint = New PointF() _
               {New PointF(0, 0), _
               New PointF(0, _
                          Convert.ToSingle(txtMaxSpeed.Text)), _
               New PointF(Convert.ToSingle(txtOnDutyCycle.Text), _
                          Convert.ToSingle(txtOnSpeed.Text)), _
               New PointF(Convert.ToSingle(txtOnDutyCycle.Text), 0)}
            Else
                arrClosePoint = New PointF() _
               {New PointF(1, 0), _
               New PointF(1, _
                          Convert.ToSingle(txtMaxSpeed.Text)), _
               New PointF(Convert.ToSingle(txtOnDutyCycle.Text), _
                          Convert.ToSingle(txtOnSpeed.Text)), _
               New PointF(Convert.ToSingle(txtOnDutyCycle.Text), 0)}
            End If

            'Open part of the curve
            arrOpenPoint = New PointF() _
                      {New PointF(Convert.ToSingle(txtOnDutyCycle.Text), 0), _
                      New PointF(Convert.ToSingle(txtOnDutyCycle.Text), _
                                 Convert.ToSingle(txtOnSpeed.Text)), _
                      New PointF(Convert.ToSingle(txtMinDutyCycle.Text), _
                                 Convert.ToSingle(txtMinSpeed.Text)), _
                      New PointF(Convert.ToSingle(txtMinDutyCycle.Text), 0)}

        End If
        'Data Series
        Dim dsOpen As New C1.Win.C1Chart.ChartDataSeries
        Dim dsClose As New C1.Win.C1Chart.ChartDataSeries

        ' The series list was cleared above, so these two land at indices 0 and 1, which the
        ' styling below addresses by index.
        dsOpen.PointData.CopyDataIn(arrOpenPoint)
        dsClose.PointData.CopyDataIn(arrClosePoint)

        'Attach the data series to the chart
        'Data Series 1 (Open part of the curve)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(dsOpen)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        'Data Series 2 (Closed part of the curve)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(dsClose)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"
    End Sub

    ''' <summary>
    ''' Clamps a speed into [MinValue, MaxValue] after raising MinValue to the 200 RPM floor and
    ''' MaxValue to at least MinValue, showing a message for each clamp. For (150, 100, 1200),
    ''' MinValue becomes 200, so 150 is raised to 200.
    ''' </summary>
    Private Function ValidateSpeed(ByVal ValueToValidate As Double, ByVal MinValue As Double, ByVal MaxValue As Double) As Double
        '## Must be within range

        If MinValue < MinSpeed Then
            MinValue = MinSpeed
        End If
        If MaxValue < MinValue Then
            MaxValue = MinValue
        End If

        If ValueToValidate < MinValue Then
            ValueToValidate = MinValue
            MsgBox("Speed must be at least " & Format(MinValue, SP_FORMAT) & " RPM.", MsgBoxStyle.OkOnly, "Input Error")
        End If

        If ValueToValidate > MaxValue Then
            ValueToValidate = MaxValue
            MsgBox("Speed cannot be greater than" & Format(MaxValue, SP_FORMAT) & " RPM.", MsgBoxStyle.OkOnly, "Input Error")
        End If

        Return ValueToValidate

    End Function

    ''' <summary>
    ''' CInt rounds to the nearest whole number with halves to even, so 512.5 gives 512.
    ''' </summary>
    Private Function SpeedInRPM(ByVal DemandLevel As PWMDemandLevel) As Integer
        Return CInt(GetSpeed(DemandLevel))
    End Function

    ''' <summary>
    ''' Converts the demand byte stored for a level into torque or RPM according to regMode. Any
    ''' other mode, such as Airflow, matches no case and the function returns 0.
    ''' </summary>
    Private Function GetSpeed(ByVal DemandLevel As PWMDemandLevel) As Double

        Select Case regMode
            Case RegulationMode.Torque
                Return CType(m_EE, ECM_Objects.UserMemoryXterior).DemandInTorqueUnits(m_EE.PWMDemand(DemandLevel))
            Case RegulationMode.Speed
                Return m_EE.SpeedInRPM(m_EE.PWMDemand(DemandLevel))
        End Select

    End Function

    ''' <summary>
    ''' Maps a byte on the 0-255 scale to percent. / is floating division, so 51 gives 20 and 255
    ''' gives 100.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Int16) As Double

        Return ((Value / 255) * 100)

    End Function

    ''' <summary>
    ''' Equals Max - (100 - p) * (Max - Min) / 100, where p is the turn-off percentage. For Max
    ''' 1000, Min 200 and turn-off byte 51 (20%), that is 1000 - 80*800/100 = 360. When Max equals
    ''' Min, DCSpeed becomes infinite and the result is Max.
    ''' </summary>
    Private Function MinDCSpeed(ByVal MaxVarSpeed As Double, ByVal MinVarSpeed As Double) As Double

        Dim DCSpeed As Double
        DCSpeed = 100 / (MaxVarSpeed - MinVarSpeed)

        Return MaxVarSpeed - ((100 - ValueAsPct(m_EE.PWMTurnOffPoint)) / DCSpeed)

    End Function

    ''' <summary>
    ''' Only Torque and Speed relabel, so other modes leave the labels as they were.
    ''' </summary>
    Private Sub UpdateUserInterfaceRegMode()

        Select Case regMode

            Case RegulationMode.Torque

                Dim strTorque As String = DemandUnitsString()
                lblOffSpeedUnits.Text = strTorque
                lblMinSpeedUnits.Text = strTorque
                lblOnSpeedUnits.Text = strTorque
                lblMaxSpeedUnits.Text = strTorque

                lblSpeed1.Text = "Torque"

            Case RegulationMode.Speed

                lblOffSpeedUnits.Text = "RPM"
                lblMinSpeedUnits.Text = "RPM"
                lblOnSpeedUnits.Text = "RPM"
                lblMaxSpeedUnits.Text = "RPM"
                lblSpeed1.Text = "Speed"
        End Select
    End Sub

    ''' <summary>
    ''' Returns an empty string for combinations not listed, such as displacement units in speed
    ''' mode.
    ''' </summary>
    Private Function DemandUnitsString() As String

        DemandUnitsString = String.Empty

        Select Case UserSelectedDemandUnits

            Case UnitsType.PERCENT

                DemandUnitsString = "%"

            Case UnitsType.DISPLACEMENT

                Select Case regMode

                    Case RegulationMode.Torque : DemandUnitsString = "oz-ft"

                    Case RegulationMode.Airflow : DemandUnitsString = "ft^3/min"

                End Select

            Case UnitsType.METRIC

                Select Case regMode

                    Case RegulationMode.Torque : DemandUnitsString = "mN*m"

                    Case RegulationMode.Airflow : DemandUnitsString = "m^3/hr"

                End Select
        End Select
    End Function

    ''' <summary>
    ''' Central refresh that reads m_EE and rewrites every input, label and the chart. Setting text
    ''' does not raise Validating, so nothing is written back to m_EE here. The parameter defaults
    ''' to ModeIsochronous, but every call in this control passes m_EE.OpMode.
    ''' </summary>
    Private Sub UpdateUserInterface(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.ModeIsochronous)
        Dim FormatString As String = "0"

        If regMode = RegulationMode.Torque Then
            FormatString = PCT_FORMAT
        End If

        ' The motor-off box is shown only for an inverted map, and inversion is inferred from the
        ' stored demands (MaxDemand below MinDemand). Setting chkInvertedSignal raises its
        ' CheckedChanged handler, which swaps only when the box disagrees with this same
        ' comparison, so no swap happens.
        chkMotorOff.Visible = False
        'Check to see if we have an inverted signal
        If m_EE.PWMDemand(PWMDemandLevel.MaxDemand) < m_EE.PWMDemand(PWMDemandLevel.MinDemand) Then
            chkInvertedSignal.Checked = True
            chkMotorOff.Visible = True
            ' A change to chkMotorOff here raises its handler, which writes the same flag back and
            ' runs this refresh once more.
            If CType(EE, ECM_Objects.UserMemoryXterior).MotorOffAtZeroDC Then
                chkMotorOff.Checked = True
            Else
                chkMotorOff.Checked = False
            End If
        Else
            chkInvertedSignal.Checked = False
        End If
        ' In inverted mode VarSpeedMin holds the larger of the two values.
        VarSpeedMin = GetSpeed(PWMDemandLevel.MinDemand)
        VarSpeedMax = GetSpeed(PWMDemandLevel.MaxDemand)


        If chkInvertedSignal.Checked = True Then
            ' The inverted map is shown from the top of the byte scale, so turn-off byte 51
            ' appears as ValueAsPct(204) = 80.
            txtMinDutyCycle.Text = Format(ValueAsPct(255 - m_EE.PWMTurnOffPoint), PCT_FORMAT)
            txtOffDC.Text = ">" & txtMinDutyCycle.Text
            txtOnDutyCycle.Text = Format(ValueAsPct(255 - m_EE.PWMTurnOnPoint), PCT_FORMAT)
            ' Max duty cycle shows 0 for an inverted signal, since its highest demand sits at 0%
            ' duty cycle.
            txtMaxDutyCycle.Text = (100 - MaxDutyCycle).ToString


            ' GetIntercetion gets byte 0 paired with VarSpeedMax and byte 255 paired with
            ' VarSpeedMin, the reverse of the normal branch, plus the stored turn-off or turn-on
            ' byte.
            txtMinSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, VarSpeedMax, 255, VarSpeedMin, m_EE.PWMTurnOffPoint), FormatString)
            txtOnSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, VarSpeedMax, 255, VarSpeedMin, m_EE.PWMTurnOnPoint), FormatString)
            txtMaxSpeed.Text = Format(VarSpeedMin, FormatString)
        Else
            txtMinDutyCycle.Text = Format(ValueAsPct(m_EE.PWMTurnOffPoint), PCT_FORMAT)
            txtOffDC.Text = "<" & txtMinDutyCycle.Text
            txtOnDutyCycle.Text = Format(ValueAsPct(m_EE.PWMTurnOnPoint), PCT_FORMAT)
            txtMaxDutyCycle.Text = MaxDutyCycle.ToString


            txtMinSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, VarSpeedMin, 255, VarSpeedMax, m_EE.PWMTurnOffPoint), FormatString)
            txtOnSpeed.Text = Format(ECM_Objects.UserMemory.GetIntercetion(0, VarSpeedMin, 255, VarSpeedMax, m_EE.PWMTurnOnPoint), FormatString)
            txtMaxSpeed.Text = Format(VarSpeedMax, FormatString)
        End If

        If m_EE.PWMRotation = Rotation_Direction.Clockwise Then
            cboRotDir1.Text = "CW"
        Else
            cboRotDir1.Text = "CCW"
        End If


        'Set the type of PWM signal to what readings are programmed into the user memory
        If objOpMode = ECM_Objects.UserMemory.OperatingMode.ModeNormal And m_EE.ProgramExpectedVoltage(True, "").StartsWith("4") Then
            ' The signal-type selector is offered only when ProgramExpectedVoltage returns text
            ' starting with "4". And does not short-circuit, so that call runs even when the mode
            ' test fails. FastIdle and TorqueControl modes match no branch and keep the selector
            ' as it was.
            lblSignalType.Visible = True
            cboSignalType.Visible = True
            cboSignalType.Text = "PWM"
        ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.ModeVoltageControl And m_EE.ProgramExpectedVoltage(True, "").StartsWith("4") Then
            lblSignalType.Visible = True
            cboSignalType.Visible = True
            lblSignalFrequency.Visible = False
            cboSignalFrequency.Visible = False
            cboSignalType.Text = "0-10 Vdc"
        ElseIf objOpMode <> ECM_Objects.UserMemory.OperatingMode.ModeFastIdle And objOpMode <> ECM_Objects.UserMemory.OperatingMode.ModeTorqueControl Then
            lblSignalType.Visible = False
            cboSignalType.Visible = False
            cboSignalType.Text = "PWM"

        End If

        'Set the signal frequency
        If objOpMode = ECM_Objects.UserMemory.OperatingMode.ModePWM Then
            ' The frequency selector shows in PWM mode only for the PWM signal type and always in
            ' Normal mode. Other modes keep the visibility set above, which the voltage-control
            ' branch clears.
            If cboSignalType.Text = "PWM" Then
                lblSignalFrequency.Visible = True
                cboSignalFrequency.Visible = True
            Else
                lblSignalFrequency.Visible = False
                cboSignalFrequency.Visible = False
            End If
        ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.ModeNormal Then
            lblSignalFrequency.Visible = True
            cboSignalFrequency.Visible = True
        End If


        'Now configure the Frequency
        With CType(m_EE, ECM_Objects.UserMemoryXterior)
            Select Case .PWMFrequencyRange
                Case PWM_Frequency_Range.Low : cboSignalFrequency.SelectedIndex = 0
                Case PWM_Frequency_Range.High : cboSignalFrequency.SelectedIndex = 1
            End Select
        End With

        ' Labels and chart come last, because the chart reads the text boxes filled above.
        UpdateUserInterfaceRegMode()
        UpdateChart()

    End Sub

    ''' <summary>
    ''' Converts both demand boxes back to bytes and writes them to the MinDemand and MaxDemand
    ''' slots together. Speed mode derives min demand from GetYAxisIntercept with the stored
    ''' turn-off percentage and the field MaxDutyCycle (100). Torque mode passes the min duty cycle
    ''' text straight to GetIntercetion, where it is converted implicitly.
    ''' </summary>
    Public Sub StoreValues()
        If _IsLoading Then Exit Sub
        'Store points back into the EE object
        Dim dblMinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
        Dim dblMaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)
        Dim dblSpeedAtMinDC As Double

        'Store the values of Min Speed & the On/Min Dc Inputs in the insulated EE
        'The user is viewing Min Speed (Must be less than Max Speed)
        Dim minDemandInEE As Short
        Dim maxDemandInEE As Short

        If regMode = RegulationMode.Speed Then
            minDemandInEE = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(CInt(ECM_Objects.UserMemory.GetYAxisIntercept(ValueAsPct(m_EE.PWMTurnOffPoint), dblMinSpeed, MaxDutyCycle, dblMaxSpeed)))
        Else        'The user is entering Min Speed by changing the Min Duty Cycle (Must be less than Max Demand)
            dblSpeedAtMinDC = ECM_Objects.UserMemory.GetIntercetion(txtMinDutyCycle.Text, dblMinSpeed, MaxDutyCycle, dblMaxSpeed, 0)
            minDemandInEE = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(dblSpeedAtMinDC)
        End If

        'The user is viewing Max Speed
        maxDemandInEE = CType(m_EE, ECM_Objects.UserMemoryXterior).ProperDemandInByte(dblMaxSpeed)

        'Now save the Demands
        If chkInvertedSignal.Checked = False Then
            ' A normal signal keeps the UI order. An inverted one is stored crosswise, so
            ' MinDemand exceeds MaxDemand, the condition UpdateUserInterface uses to detect
            ' inversion.
            m_EE.PWMDemand(PWMDemandLevel.MinDemand) = minDemandInEE
            m_EE.PWMDemand(PWMDemandLevel.MaxDemand) = maxDemandInEE
        Else
            'If there is an inverted signal then the min demand in EE is set to the value of the max demand in UI 
            m_EE.PWMDemand(PWMDemandLevel.MinDemand) = maxDemandInEE
            m_EE.PWMDemand(PWMDemandLevel.MaxDemand) = minDemandInEE
        End If

    End Sub

    ''' <summary>
    ''' Gives m_EE a UserMemoryXterior before any EE is assigned, so the casts to that type
    ''' elsewhere succeed on a freshly created control.
    ''' </summary>
    Private Sub Initialize()

        m_EE = New ECM_Objects.UserMemoryXterior("")

    End Sub

    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged

        ' The motor-off-at-zero flag only applies to inverted signals, since chkMotorOff is shown
        ' only then, so unchecking clears it.
        If Not chkInvertedSignal.Checked Then
            CType(m_EE, ECM_Objects.UserMemoryXterior).MotorOffAtZeroDC = False
        End If

        'For inverted signals, MinDemand > MaxDemand in idle (in EE UserMemory Object)
        'For non-inverted signals, MinDemand < MaxDemand in idle (in EE UserMemory Object)
        'When the user changes this checktbox, these terms are no longer true, so we need to switch MinDemand & MaxDemand in the EE object
        If (chkInvertedSignal.Checked And (m_EE.PWMDemand(PWMDemandLevel.MaxDemand) > m_EE.PWMDemand(PWMDemandLevel.MinDemand))) OrElse _
            (Not chkInvertedSignal.Checked And (m_EE.PWMDemand(PWMDemandLevel.MaxDemand) < m_EE.PWMDemand(PWMDemandLevel.MinDemand))) Then
            ' After the swap the refresh sets the check box to the state it already has, so this
            ' handler does not swap again.
            Dim DemandTemp As Short = m_EE.PWMDemand(PWMDemandLevel.MaxDemand)
            m_EE.PWMDemand(PWMDemandLevel.MaxDemand) = m_EE.PWMDemand(PWMDemandLevel.MinDemand)
            m_EE.PWMDemand(PWMDemandLevel.MinDemand) = DemandTemp
            UpdateUserInterface(m_EE.OpMode)
        End If
    End Sub

    ''' <summary>
    ''' Writes the flag straight to m_EE and redraws, which moves the start of the inverted On band
    ''' between duty cycle 0 and 1.
    ''' </summary>
    Private Sub chkMotorOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMotorOff.CheckedChanged
        CType(m_EE, ECM_Objects.UserMemoryXterior).MotorOffAtZeroDC = chkMotorOff.Checked
        UpdateUserInterface(m_EE.OpMode)
    End Sub

#End Region ' Private Methods 


End Class
