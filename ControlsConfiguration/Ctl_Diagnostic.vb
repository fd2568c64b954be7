' Reads diagnostic memory from a connected motor through a programming interface module, shows it
' in grids, and writes a reset back. ReadData connects, determines the product type and control
' revision, builds a matching SecondaryUserMemory, reads into it and assigns it to EE, whose
' setter refreshes the raw-data grid. ResetDiagnostic clears the data held in EE and writes it
' back after entering passthrough and test mode. The grid methods rebuild rows from the EEMap
' table and from the last-data-point slots, using Initialized and m_CurrentProductType so that a
' change of product type forces a rebuild. Every communication path disconnects before returning,
' and the CommManager is discarded after each success.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer On

#End Region

Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.io
Imports System.Windows.Forms
Imports System.Xml

Imports BlakBoxMap
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid
Imports ECM_ComPort_IO_Lib
Imports ECM_Objects

#Region "CtL_Diagnostic"
Partial Public Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set once InitializeGrid has built the raw-data rows; while it is False, PopulateGrid
    ''' rebuilds the grid before updating values.
    ''' </summary>
    Private Initialized As Boolean
    ''' <summary>
    ''' Set True at the end of InitializeLDGrid, after the data-point grid has been rebuilt.
    ''' </summary>
    Private gLDInitialized As Boolean

    ''' <summary>
    ''' Current run state, read by UpdateStatus to switch the buttons between the running and
    ''' stopped layouts.
    ''' </summary>
    Private m_Status As Status
    Private m_InternalUser As Boolean
    ''' <summary>
    ''' Created on demand by ReadData and ResetDiagnostic and set back to Nothing after a successful
    ''' read or write, so the next operation starts with a new manager. A failed operation keeps the
    ''' existing object for the next call.
    ''' </summary>
    Private m_commManager As CommManager

    ''' <summary>
    ''' Backing field for EE. ReadData replaces it as soon as the connection step passes, even if
    ''' the read fails later.
    ''' </summary>
    Private m_DiagMemory As SecondaryUserMemory
    ''' <summary>
    ''' Filled by DetermineMPT in ReadData. m_CurrentProductType records the type the data-point
    ''' grid was last built for, and any mismatch between the two makes PopulateGrid rebuild the raw
    ''' grid.
    ''' </summary>
    Private m_MotorProductType As UserMemory.ProductTypes
    Private m_CurrentProductType As UserMemory.ProductTypes
    ''' <summary>
    ''' Control revision and type from DetermineMPT; UpdateUI later passes them to LookupGroup when
    ''' the stored group number is missing.
    ''' </summary>
    Private m_ControlRev As Short
    Private m_ControlType As Short

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents gLD As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabRawData As System.Windows.Forms.TabPage
    Friend WithEvents g1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents txtGroupNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtHP As System.Windows.Forms.TextBox
    Friend WithEvents txtFirmware As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents ckbMultiMotor As System.Windows.Forms.CheckBox

#Region "Properties"

    ''' <summary>
    ''' Decides which map parameters are shown, whether the raw-data tab is kept, and is passed to
    ''' ResetDiagnostics.
    ''' </summary>
    Public Property InternalUser() As Boolean
        Get
            Return m_InternalUser
        End Get
        Set(ByVal value As Boolean)
            m_InternalUser = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a non-Nothing value stores it and repopulates the raw-data grid at once. Nothing is
    ''' ignored, so the previous memory object stays in place.
    ''' </summary>
    Public Property EE() As SecondaryUserMemory
        Get
            Return m_DiagMemory
        End Get
        Set(ByVal value As SecondaryUserMemory)
            If value IsNot Nothing Then
                m_DiagMemory = value
                PopulateGrid()
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Maps a control revision number to a product type through fixed ranges. For example, rev 133
    ''' falls in 128 To 137, and rev 20 maps to that same type. Any unlisted revision returns -1
    ''' cast to the enum, the same sentinel that ReadData tests for an unknown product.
    ''' </summary>
    Private Function GetMotorProductTypeFromRev(ByVal rev As Integer) As UserMemory.ProductTypes
        Select Case rev
            Case 32 To 34
                Return UserMemory.ProductTypes.Lincoln
            Case 40 To 41
                Return UserMemory.ProductTypes.RabbitET
            Case 60 To 61
                Return UserMemory.ProductTypes.GandalfET  'GandalfET IPM
            Case 128 To 137, 20
                Return UserMemory.ProductTypes.LuxTract
            Case 160 To 161
                Return UserMemory.ProductTypes.TAO_DL2000
            Case 180 To 185, 30
                Return UserMemory.ProductTypes.Lux_DL300
            Case 220
                Return UserMemory.ProductTypes.Nivek ' 1.1KW Variant
            Case 221
                Return UserMemory.ProductTypes.RabbitHighSpeed ' High speed motor built on Rabbit ET frame
            Case 240
                Return UserMemory.ProductTypes.RatchetSpaceHeater
            Case Else
                Return CType(-1, UserMemory.ProductTypes)
        End Select
    End Function

    ''' <summary>
    ''' Connects if needed, determines the product type, builds the matching memory object and reads
    ''' the motor into it. On any failure it returns False with ErrorMessage set and the link
    ''' closed. On success it assigns EE, which repopulates the raw grid, and clears imported data.
    ''' </summary>
    Private Function ReadData(ByRef ErrorMessage As String) As Boolean
        If m_commManager Is Nothing Then
            m_commManager = New CommManager()
        End If

        With m_commManager
            If Not .Connected Then
                ' Connected is checked again after the attempt. The manager's own ErrorMessage is
                ' appended to the message shown to the user.
                .ConnectToPI(True, False)
                If Not .Connected Then
                    ErrorMessage = "Unable to establish communications with the Programming Interface Module." & ControlChars.Lf & .ErrorMessage
                    .Disconnect(False)
                    Return False
                End If
            End If

            ' m_MotorProductType is tested right after this call, so this call is where the type,
            ' revision and control-type fields get their values in this flow.
            .DetermineMPT(m_MotorProductType, m_ControlRev, m_ControlType, False)
            m_DiagMemory = Globals.NewSecondaryMemory(m_MotorProductType,
                                                      SecondaryUserMemory.ReadType.Diagnostic)
            ' The memory object is built before these checks. An unknown type (-1) is reported
            ' first. Only a known type that yields no memory object gives the "does not support"
            ' message.
            If m_MotorProductType = CType(-1, UserMemory.ProductTypes) Then
                ErrorMessage = "Unable to determine Motor Product Type" & ControlChars.Lf & .ErrorMessage
                .Disconnect(False)
                Return False
            ElseIf m_DiagMemory Is Nothing Then
                ErrorMessage = "Connected motor does not support BlaKBox Diagnostics" & ControlChars.Lf & .ErrorMessage
                .Disconnect(False)
                Return False
            End If
            ' Clears the manager's error text before the read, so a read failure is not mixed with
            ' earlier messages.
            .ClearErrorMessage()

            ' The three zeros are passed unchanged to the read. The write in ResetDiagnostic
            ' instead passes the memory object's own start offsets and byte count.
            If Not .ReadUserMemory(m_DiagMemory, ErrorMessage, 0, 0, 0) Then
                .Disconnect(False)
                Return False
            Else
                .Disconnect(False)
                m_commManager = Nothing
                ' Assigns through the property rather than the field so that PopulateGrid runs and
                ' the raw grid shows the new values.
                EE = m_DiagMemory
                ClearImportData()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Clears the diagnostics in the EE object first, then connects, enters passthrough and test
    ''' mode, and writes the user-memory range back. Any step that fails disconnects and returns
    ''' False. The in-memory reset has already happened by then and stays in EE.
    ''' </summary>
    Private Function ResetDiagnostic() As Boolean
        If m_commManager Is Nothing Then
            m_commManager = New CommManager()
        End If

        'reset the blakbox diagnostics which are either in mem or disk, resets the timestamp
        EE.ResetDiagnostics(InternalUser)

        With m_commManager
            'connection
            .ConnectToPI(True, False) 'connect to the programming interface module
            If Not .Connected Then 'check to see if the connection was established
                .Disconnect(False)
                Return False
            End If
            'entering passthrough mode
            If Not .EnterPIPassthroughMode(True, True) Then
                .Disconnect(False)
                Return False
            End If

            If Not .EnterX13TestMode(False) Then
                .Disconnect(False)
                Return False
            End If

            'writing diagnostic parameters to memory
            If Not .WriteUserMemory(EE,
                                    EE.UserMemoryStartingOffsetLow,
                                    EE.UserMemoryStartingOffsetHigh,
                                    EE.UserMemoryBytesToReadWrite) Then
                .Disconnect(False)
                Return False
            End If

            ' The link is closed on the success path as well, matching every failure exit above.
            .Disconnect(False)

            ' No error return.  Flag set to indicate good here.
            m_commManager = Nothing
            m_DiagMemory = EE
            ClearImportData()
            Return True
        End With

    End Function

    ''' <summary>
    ''' Picks the EE accessor from the one-letter size code in the map table: B for byte, W for
    ''' word, L for long word, U for a bit field. Any other code falls back to a byte read. Returns
    ''' Object so callers can format every kind with Convert.ToString.
    ''' </summary>
    Private Function GetValueForParameter(ByVal ParamName As String, ByVal ParamSize As String) As Object
        Select Case ParamSize
            Case "B"
                Return EE.ByteValueAt(ParamName)
            Case "W"
                Return EE.WordValueAt(ParamName)
            Case "L"
                Return EE.LongWordValueAt(ParamName)
            Case "U" ' b0-b3, b4-b7
                Return EE.BitValueAt(ParamName)
            Case Else
                Return EE.ByteValueAt(ParamName)
        End Select
    End Function

    ''' <summary>
    ''' Converts the horsepower enum into the label shown in the HP box. Unlisted values give "???".
    ''' UpdateUI separately shows "Unknown" if reading HorsePower throws.
    ''' </summary>
    Private Function GetHP(ByVal HorsePower As SecondaryUserMemory.HP) As String
        Select Case HorsePower
            Case SecondaryUserMemory.HP.TwoHundrethsFull
                Return "1"
            Case SecondaryUserMemory.HP.ThreeQuartoFull
                Return "3/4"
            Case SecondaryUserMemory.HP.ThreeQuartoFullMaxNS
                Return "3/4 (Up to 1800 RPM)"
            Case SecondaryUserMemory.HP.OneHalfFull
                Return "1/2"
            Case SecondaryUserMemory.HP.OneThirdFull
                Return "1/3"
            Case SecondaryUserMemory.HP.OneThirdFullMaxNS
                Return "1/3 (Up to 1800 RPM)"
            Case SecondaryUserMemory.HP.OneQuartoFull
                Return "1/4"
            Case SecondaryUserMemory.HP.OneQuartoFullMaxNS
                Return "1/4 (Up to 1800 RPM)"
            Case SecondaryUserMemory.HP.OneFifthFull
                Return "1/5"
            Case SecondaryUserMemory.HP.FifteenFull
                Return "1/15"
            Case SecondaryUserMemory.HP.TenthFull
                Return "1/10"
            Case SecondaryUserMemory.HP.TwentiethFull
                Return "1/20"
            Case SecondaryUserMemory.HP.OneSixthFull
                Return "1/6"
            Case SecondaryUserMemory.HP.ThreePointSevenFull 'new for lincoln
                Return "3.7"
            Case Else
                Return "???"
        End Select

    End Function

    ''' <summary>
    ''' Waits by polling the clock and pumping the message loop, so the window keeps repainting
    ''' during the wait. Precision is limited by the resolution of Now. Events handled inside
    ''' DoEvents can run other handlers of this control before the wait ends.
    ''' </summary>
    Private Sub Delay(ByVal milliseconds As Double)
        Dim Current As Date = Now()
        Dim EndWaitTime As Date = Current.AddMilliseconds(milliseconds)

        Do While Current < EndWaitTime
            Application.DoEvents()
            Current = Now()
        Loop
    End Sub

    ''' <summary>
    ''' Switches the run button between "Stop" and "Run Diagnostic" and disables or re-enables the
    ''' other buttons and the multi-motor box to match m_Status. Any other status value changes
    ''' nothing but still pumps messages.
    ''' </summary>
    Private Sub UpdateStatus()
        Select Case Me.m_Status
            Case Status.RunningOn
                Me.btnRefresh.Text = "Stop"
                Me.btnRefresh.ImageIndex = 3
                Me.btnRefresh.TextAlign = ContentAlignment.MiddleCenter

                ' Disable other controls
                Me.btnReset.Enabled = False
                Me.btnExport.Enabled = False
                Me.btnImport.Enabled = False
                Me.btnPrint.Enabled = False
                Me.ckbMultiMotor.Enabled = False

            Case Status.RunningOff
                Me.btnRefresh.Text = "Run Diagnostic"
                Me.btnRefresh.ImageIndex = 2
                Me.btnRefresh.TextAlign = ContentAlignment.MiddleRight

                ' Enable other controls
                Me.btnReset.Enabled = True
                Me.btnPrint.Enabled = True
                Me.btnExport.Enabled = True
                Me.btnImport.Enabled = True
                Me.ckbMultiMotor.Enabled = True
                Me.lblMultiMotorStatus.Text = ""

        End Select

        ' Pumps pending messages so the button changes are painted before the caller continues
        ' with longer work.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Fills the header boxes, grids, record navigation and charts from EE. EE must already hold a
    ''' memory object, because every step reads from it.
    ''' </summary>
    Private Sub UpdateUI()
        'raw data tab is only shown to internal users
        If Not InternalUser Then
            ' Runs on every call, so non-internal users lose the raw-data tab and internal users
            ' keep it.
            TabControl1.TabPages.Remove(tabRawData)
        End If

        ' Serial Number is represented in base 36 (digits 0 - 9 and letters A - Z).  Only let the user see this value.
        Me.txtSerialNumber.Text = Me.EE.SerialNumberAsBase36

        'If the group returned from EE starts with 0 then there was no motor group number on the controller, so look it up
        If EE.Group("").Substring(0, 1) = "0" Then
            ' Example: if Group("") returns "0123", its first character is "0", so the number is
            ' looked up from the revision and control type found by ReadData.
            Me.txtGroupNumber.Text = Me.EE.LookupGroup("", m_ControlRev, m_ControlType, 1)
        Else
            Me.txtGroupNumber.Text = Me.EE.Group("")
        End If

        Me.txtFirmware.Text = EE.Firmware
        Try
            ' GetHP's Select cannot throw, so the Try only guards reading EE.HorsePower.
            Me.txtHP.Text = Me.GetHP(EE.HorsePower)
        Catch
            Me.txtHP.Text = "Unknown"
        End Try

        'Populate grids
        PopulateGrids()
        'Populate Record navigation
        UpdateRecordNavigation()

        'Populate Charts
        UpdateCharts()
    End Sub

#End Region

#Region "Grid Methods"
    ''' <summary>
    ''' Populates the left data points grid on the Diagnostic UI
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateGrids()
        ' Populate Left most Grid ("Data Point" Grid)
        PopulateLDGrid()

        'Populate grids that show data in a non-relational manner
        PopulateTotalsGrid()
        PopulateAdditionalGrid()

        ' Populate Raw Data Tab
        PopulateGrid()

    End Sub

    ''' <summary>
    ''' InitializeGrid - Populates the Control from EEMAP
    ''' </summary>
    ''' <remarks>Initialization needed when 
    '''     New EEMAP XML is loaded
    '''     When changing between updated vs. non-updated mode</remarks>
    Private Sub InitializeGrid()
        ' Rebuilds the raw-data grid from the map table. It clears every row below the header,
        ' then adds one row for each table row that has a Parameter and that
        ' DisplayInDiagnosticGUI allows at the current user level.
        Dim rowIdx As Int32
        Dim eeTable As DataTable
        Dim ThisRow As DataRow
        Dim ID As Int64
        Dim Parameter_Description As String
        Dim Parameter As String, Parameter_Size As String
        Dim paramValue As Object

        ' The selected row index is saved here and restored after the rows are rebuilt.
        Dim tmpRow As Integer = g1.Row

        ' Redraw stays off while rows change, so the grid paints once at the end instead of once
        ' per row.
        g1.Redraw = False

        ' Remove all rows after the Header row
        If g1.Rows.Count > 1 Then
            g1.Rows.RemoveRange(1, g1.Rows.Count - 1)
        End If

        eeTable = EE.EEMap.EETable
        For rowIdx = 0 To eeTable.Rows.Count - 1
            ThisRow = eeTable.Rows(rowIdx)
            With g1
                ' Do not add Header Rows (Marked with Null Parameter values)
                If Not ThisRow.IsNull("Parameter") Then
                    ID = CLng(ThisRow("ID"))
                    If EE.DisplayInDiagnosticGUI(ID.ToString(), InternalUser) Then

                        Parameter = ThisRow("Parameter").ToString()
                        If Not ThisRow.IsNull("Parameter_Description") Then
                            Parameter_Description = ThisRow("Parameter_Description").ToString()
                        Else
                            Parameter_Description = ""
                        End If
                        ' A null size code becomes an empty string, which GetValueForParameter
                        ' treats as a byte read.
                        Parameter_Size = ThisRow("Parameter_Size").ToString()
                        paramValue = GetValueForParameter(Parameter, Parameter_Size)

                        ' Column layout: ID in column 0, parameter name in column 1, value in
                        ' column 4, description in column 6. Columns 2, 3 and 5 are left empty.
                        ' PopulateGrid relies on column 0 and column 4.
                        .AddItem(ID & vbTab & Parameter & vbTab & vbTab & vbTab & Convert.ToString(paramValue) & vbTab & vbTab & Parameter_Description)

                    End If
                End If
            End With
        Next

        ' Marks the grid as built, so PopulateGrid only updates values from then on, until the
        ' product type changes.
        Me.Initialized = True

        g1.Row = tmpRow

        g1.Redraw = True

    End Sub

    ''' <summary>
    ''' Populates the grid with values from EEMAP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateGrid()
        ' Refreshes column 4 of every raw-grid row in place. It first rebuilds the grid if it was
        ' never built or if the product type differs from m_CurrentProductType. Each row's ID in
        ' column 0 is looked up in the map to get the parameter name and size code.
        Dim rowIdx As Int32
        Dim ID As Int64
        Dim Parameter As String, Parameter_Size As String
        Dim paramValue As Object

        If (Not Me.Initialized) Or Not m_MotorProductType = m_CurrentProductType Then
            Me.InitializeGrid()
        End If

        Dim tmpRow As Integer = g1.Row

        g1.Redraw = False

        ' Starts at 1 to skip the header row.
        For rowIdx = 1 To g1.Rows.Count - 1
            ' Get the ID number for current row.
            ID = CType(g1(rowIdx, 0), Int64)

            With EE.EEMap.GetRowForID(ID.ToString())
                ' DirectCast needs both cells to hold actual strings. InitializeGrid only added
                ' rows whose Parameter is not null, but the size cell has no such guard here.
                Parameter = DirectCast(.Item("Parameter"), String)
                Parameter_Size = DirectCast(.Item("Parameter_Size"), String)
            End With

            ' Update Grid to latest value
            paramValue = GetValueForParameter(Parameter, Parameter_Size)
            ' Only the value column is rewritten; the ID, name and description columns keep what
            ' InitializeGrid put there.
            g1.Item(rowIdx, 4) = Convert.ToString(paramValue)
        Next

        g1.Row = tmpRow

        g1.Redraw = True

    End Sub

    ''' <summary>
    ''' Rebuilds the data-point grid with the latest record and three history records. Each record
    ''' has shaft watts, bus voltage, two rows that depend on product type, torque and, for V5 and
    ''' V8 layouts, a timestamp. Column 2 holds the map parameter name that drives row visibility at
    ''' the end.
    ''' </summary>
    Private Sub InitializeLDGrid()
        Dim z As Integer = Me.gLD.Row
        gLD.Redraw = False
        If gLD.Rows.Count > 1 Then
            gLD.Rows.RemoveRange(1, gLD.Rows.Count - 1)
        End If

        'Shaft Watts (Last Recorded) = eeLast_pout_0
        gLD.AddItem("Shaft Watts (% of max rated Shaft Power) (Last Recorded)" & vbTab & EE.ShaftWattsLastDataPoint & vbTab & "eeLast_pout_0")
        'Bus Voltage (V)(Last Recorded) = eeLast_busV_0
        gLD.AddItem("Bus Voltage (V) (Last Recorded)" & vbTab & EE.BusVoltageLastDataPoint & vbTab & "eeLast_busV_0")
        ' For the product type tested here, the temperature and time slots hold input watts and
        ' flags instead, so EE is cast to SecondaryUserMemory3P0. Flags are shown as a binary
        ' string of a 16-bit value.
        Select Case m_MotorProductType
            Case UserMemory.ProductTypes.Epic 'in epic and lincoln same parameter type- eeLast_temp_0 (EPIC) in F/ eeLast_temp_0(Lincoln) in F and not in C
                'Input Watts (Last Recorded) = eeLast_temp_0

                gLD.AddItem("Input Watts (Last Recorded)" & vbTab & CType(EE, SecondaryUserMemory3P0).InputWattsLastDataPoint & vbTab & "eeLast_temp_0")
                'Flags (Last Recorded) = eeLast_time0_L
                gLD.AddItem("Flags (Last Recorded)" & vbTab & SecondaryUserMemory3P0.DecToBin(Convert.ToInt16(CType(EE, SecondaryUserMemory3P0).FlagsLastDataPoint)) & vbTab & "eeLast_time0_L")
            Case Else
                'Module Temp(Last Recorded) = eeLast_temp_0
                gLD.AddItem("Module Temperature (ºC) (Last Recorded)" & vbTab & EE.TemperatureLastDataPoint(EE.LastDataPointSlot) & vbTab & "eeLast_temp_0")
                'Speed (Last Recorded) = speed_0
                gLD.AddItem("Speed (RPM) (Last Recorded)" & vbTab & EE.SpeedLastDataPoint & vbTab & "speed_0")
        End Select
        'Torque (Last Recorded) = eeLast_torque_0
        gLD.AddItem("Torque (% of Full Output) (Last Recorded)" & vbTab & EE.DemandLastDataPoint & vbTab & "eeLast_torque_0")
        'Timestamp (Last Recorded) = eeLast_time0_L
        If EE.BlakBoxType = eBlakBoxVer.V5 OrElse _
            EE.BlakBoxType = eBlakBoxVer.V8 Then

            ' The timestamp row is added only if the map lets this user see eeLast_time0_L. The
            ' final loop applies the same visibility test again.
            If EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_time0_L"), InternalUser) Then
                gLD.AddItem("Data Point Timestamp (Yrs-Dys hrs:min:sec) (Last Recorded)" & vbTab & EE.TimestampLastDataPoint & vbTab & "eeLast_time0_L")
            End If
        End If
        'Shaft Watts (History 1) = eeLast_pout_1
        gLD.AddItem("Shaft Watts (History 1)" & vbTab & Convert.ToString(EE.ShaftWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots))) & vbTab & "eeLast_pout_1")
        'BusVoltage (History 1) = eeLast_busV_1
        gLD.AddItem("Bus Voltage (History 1)" & vbTab & EE.BusVoltageLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_busV_1")
        ' History n reads slot LastDataPointSlot minus n, cast to DataPointSlots, as in the shaft
        ' watts and bus voltage rows above. For example, with the last slot at 3, histories 1 to 3
        ' read slots 2, 1 and 0.
        Select Case m_MotorProductType
            Case UserMemory.ProductTypes.Epic
                'Input Watts (History 1) = eeLast_temp_1
                gLD.AddItem("Input Watts (History 1)" & vbTab & CType(EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_1")
                'Flags (History 1) = eeLast_time1_L
                gLD.AddItem("Flags (History 1)" & vbTab & SecondaryUserMemory3P0.DecToBin(Convert.ToInt16(CType(EE, SecondaryUserMemory3P0).FlagsLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)))) & vbTab & "eeLast_time1_L")

            Case Else
                'Module Temp(History 1) = eeLast_temp_1
                gLD.AddItem("Module Temperature (History 1)" & vbTab & EE.TemperatureLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_1")
                'Speed (History 1) = speed_1
                gLD.AddItem("Speed (History 1)" & vbTab & EE.SpeedLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "speed_1")
        End Select
        'Torque(History 1) = eeLast_torque_1
        gLD.AddItem("Torque (History 1)" & vbTab & EE.DemandLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_torque_1")
        'Timestamp (History 1) = eeLast_time1_L

        If EE.BlakBoxType = eBlakBoxVer.V5 OrElse _
            EE.BlakBoxType = eBlakBoxVer.V8 Then

            If EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_time1_L"), InternalUser) Then
                gLD.AddItem("Data Point Timestamp (Yrs-Dys hrs:min:sec) (History 1)" & vbTab & EE.TimestampLastDataPoint(DirectCast(EE.LastDataPointSlot - 1, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_time1_L")
            End If
        End If

        'Shaft Watts (History 2) = eeLast_pout_2
        gLD.AddItem("Shaft Watts (History 2)" & vbTab & EE.ShaftWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_pout_2")
        'Bus Voltage (History 2) = eeLast_busV_2
        gLD.AddItem("Bus Voltage (History 2)" & vbTab & EE.BusVoltageLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_busV_2")
        Select Case m_MotorProductType
            Case UserMemory.ProductTypes.Epic
                'Input Watts (History 2) = eeLast_temp_2
                gLD.AddItem("Input Watts (History 2)" & vbTab & CType(EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_2")
                'Flags (History 2) = eeLast_time2_L
                gLD.AddItem("Flags (History 2)" & vbTab & SecondaryUserMemory3P0.DecToBin(Convert.ToInt16(CType(EE, SecondaryUserMemory3P0).FlagsLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)))) & vbTab & "eeLast_time2_L")

            Case Else
                'Module Temp(History 2) = eeLast_temp_2
                gLD.AddItem("Module Temperature (History 2)" & vbTab & EE.TemperatureLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_2")
                'Speed (History 2) = speed_2
                gLD.AddItem("Speed (History 2)" & vbTab & EE.SpeedLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "speed_2")
        End Select
        'Torque (History 2) = eeLast_torque_2
        gLD.AddItem("Torque (History 2)" & vbTab & EE.DemandLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_torque_2")
        'Timestamp (History 2) = eeLast_time2_L

        If EE.BlakBoxType = eBlakBoxVer.V5 OrElse _
            EE.BlakBoxType = eBlakBoxVer.V8 Then

            If EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_time2_L"), InternalUser) Then
                gLD.AddItem("Data Point Timestamp (Yrs-Dys hrs:min:sec) (History 2)" & vbTab & EE.TimestampLastDataPoint(DirectCast(EE.LastDataPointSlot - 2, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_time2_L")
            End If
        End If

        'Shaft Watts (History 3) = eeLast_pout_3

        gLD.AddItem("Shaft Watts (History 3)" & vbTab & EE.ShaftWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_pout_3")
        'Bus Voltage (History 3) = eeLast_busV_3
        gLD.AddItem("Bus Voltage (History 3)" & vbTab & EE.BusVoltageLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_busV_3")
        Select Case m_MotorProductType
            Case UserMemory.ProductTypes.Epic
                'Input Watts (History 3) = eeLast_temp_3
                gLD.AddItem("Input Watts (History 3)" & vbTab & CType(EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_3")
                'Flags (History 3) = eeLast_time3_L
                gLD.AddItem("Flags (History 3)" & vbTab & SecondaryUserMemory3P0.DecToBin(Convert.ToInt16(CType(EE, SecondaryUserMemory3P0).FlagsLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)))) & vbTab & "eeLast_time3_L")
            Case Else
                'Module Temp(History 3) = eeLast_temp_3
                gLD.AddItem("Module Temperature (History 3)" & vbTab & EE.TemperatureLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_temp_3")
                'Speed (History 3) = speed_3
                gLD.AddItem("Speed (History 3)" & vbTab & EE.SpeedLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "speed_3")
        End Select
        'Torque (History 3) = eeLast_torque_3
        gLD.AddItem("Torque (History 3)" & vbTab & EE.DemandLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_torque_3")
        'Timestamp (History 3) = eeLast_time3_L

        If EE.BlakBoxType = eBlakBoxVer.V5 OrElse _
            EE.BlakBoxType = eBlakBoxVer.V8 Then
            If EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_time3_L"), InternalUser) Then
                gLD.AddItem("Data Point Timestamp (Yrs-Dys hrs:min:sec) (History 3)" & vbTab & EE.TimestampLastDataPoint(DirectCast(EE.LastDataPointSlot - 3, SecondaryUserMemory.DataPointSlots)) & vbTab & "eeLast_time3_L")
            End If
        End If
        ' Hide any row, if the ADO Visibility parameter is set to False.
        For RowIdx As Integer = 1 To gLD.Rows.Count - 1

            ' Column 2 holds the parameter name. Each row's visibility comes from the map for the
            ' current user level, except speed_ rows, which are always shown.
            Dim sParamString As String = CType(gLD.Item(RowIdx, 2), String)
            If Not sParamString.StartsWith("speed_") Then
                gLD.Rows(RowIdx).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter(sParamString), InternalUser)
            Else
                gLD.Rows(RowIdx).Visible = True ' Make sure 'speed_?' shows up all the time, independent of MSSQL visibility
            End If

        Next
        Me.gLDInitialized = True

        ' Records the type the grids now match. PopulateGrid compares against this value to decide
        ' whether to rebuild the raw grid.
        m_CurrentProductType = m_MotorProductType

        ' Restores the saved selection index, then turns painting back on so the rebuilt grid is
        ' drawn once.
        gLD.Row = z
        gLD.Redraw = True
    End Sub
#End Region


End Class
#End Region
