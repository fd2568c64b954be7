' Lets the user edit demand adjust factors for six channels in a grid. The grid's High and Low
' rows map to max and min factor codes held in a UserMemory5P0 object, and a combo box sets the
' test mode. Assigning EE loads the grid and combo from memory. After that, each High or Low cell
' edit and each combo change is written back at once. Grid cells hold factor text such as "1.10",
' which two conversion functions turn into byte codes 0 to 3 and back. Changes of focus or
' selection raise HelpTextChanged with text for the current cell.
Option Explicit On
Option Strict On

Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib


Public Class Ctl_Adj_Factor_5P0
#Region "Constants"
    ''' <summary>
    ''' ReadFromEE formats the stored factor with this two-decimal format before converting it to a
    ''' byte code.
    ''' </summary>
    Private Const FACTOR_FMT As String = "F2"

#End Region ' Constants

#Region " Member Variables "

    ''' <summary>
    ''' Indexed by grid column minus one, so column VSpd (1) maps to index 0, VspdAdj, and BU (6)
    ''' maps to index 5, BattAdj; the order must follow GridCols.
    ''' </summary>
    Private ReadOnly ColumnToFactor() As Demand_Adjust_Factor = _
        {Demand_Adjust_Factor.VspdAdj, Demand_Adjust_Factor.FanAdj, _
         Demand_Adjust_Factor.HumAdjNorm, Demand_Adjust_Factor.HumAdjHigh, _
         Demand_Adjust_Factor.HPmpAdj, Demand_Adjust_Factor.BattAdj}

    ''' <summary>
    ''' Reference designators shown in help for the High row, indexed like ColumnToFactor; for
    ''' example the Fan column (2) uses index 1, "K0".
    ''' </summary>
    Private ReadOnly Col2MaxFctSym() As String = _
        New String() {"K8", "K0", "K2", "K4", "K6", "K10"}

    ''' <summary>
    ''' Low-row designators, indexed the same way as Col2MaxFctSym.
    ''' </summary>
    Private ReadOnly Col2MinFctSym() As String = _
        New String() {"K9", "K1", "K3", "K5", "K7", "K11"}

    Private ReadOnly HelpFctFmt As String = "Reference Designator: {0} Value set to 1.00 will disable this adjust factor"
    Private ReadOnly HelpTestFmt As String = "Unit behavior: {0}"
    ''' <summary>
    ''' Indexed by the combo's SelectedIndex, so the entries must follow the order of the combo
    ''' items, which are also cast directly to Test_Mode.
    ''' </summary>
    Private ReadOnly TestModeHelp() As String = _
        New String() {"The unit will ignore the TEST position and assign the adjust value to 1.00.", _
                      "The unit will be forced to operate at 70% of full torque.", _
                      "AuxOut=Blink: This will force the Auxiliary Output Channel into BLINK mode.", _
                      "The unit will freeze the torque at the present level, defeating the CFM control."}

    ''' <summary>
    ''' Column indices: the six factor columns VSpd to BU lie between the Hdr and Footer columns.
    ''' </summary>
    Private Enum GridCols As Integer
        Hdr = 0
        VSpd = 1
        Fan = 2
        HumN = 3
        HumH = 4
        HPmp = 5
        BU = 6
        Footer = 7
    End Enum

    ''' <summary>
    ''' Row indices: only High and Low are editable, Normal shows a fixed 1.00 and Test mirrors the
    ''' combo.
    ''' </summary>
    Private Enum GridRows As Integer
        Hdr = 0
        High = 1
        Normal = 2
        Low = 3
        Test = 4
        Footer = 5
    End Enum

    Private WithEvents m_EE As UserMemory5P0 = Nothing
    ''' <summary>
    ''' Set while ReadFromEE fills the grid, so writes triggered by CellChanged are skipped and the
    ''' loaded values are not pushed straight back.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' Cleared while UpdateUserInterface or ReadFromEE runs, so UpdateUserInterface does nothing
    ''' when called during that time.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    Private _demandUnits As UnitsType = UnitsType.English

#End Region ' Member Variables

#Region " Public Properties "

    Public Property EE() As UserMemory5P0
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemory5P0)
            ' Each assignment reloads the grid and combo from memory, then refreshes the Test row.
            m_EE = Value    'EE gets reloaded each time we go online.
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    Public Property DemandUnits() As UnitsType
        Get
            Return _demandUnits
        End Get
        Set(ByVal Value As UnitsType)
            _demandUnits = Value

            ' On a change of units, force an update to make sure everything is in synch
            UpdateUserInterface()
        End Set
    End Property

#End Region

#Region " Public Events "

    ''' <summary>
    ''' Carries help for the focused control or selected cell, or an empty string when there is
    ''' none.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)

#End Region

#Region " Public Methods "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _factorsTbl(GridRows.High, GridCols.Hdr) = "High (+)"
        _factorsTbl(GridRows.Normal, GridCols.Hdr) = "Normal"
        _factorsTbl(GridRows.Low, GridCols.Hdr) = "Low (-)"
        _factorsTbl(GridRows.Test, GridCols.Hdr) = "Test Mode"

        ' only enable high/low rows:
        _factorsTbl.Rows(GridRows.Normal).AllowEditing = False
        _factorsTbl.Rows(GridRows.Normal).Style = _factorsTbl.Styles("Locked")

        _factorsTbl.Rows(GridRows.Test).AllowEditing = False
        _factorsTbl.Rows(GridRows.Test).Style = _factorsTbl.Styles("Locked")

        ' Set the min-max max-min style color
        _factorsTbl.Rows(GridRows.High).Style = _factorsTbl.Styles("MaxFactors")
        _factorsTbl.Rows(GridRows.Low).Style = _factorsTbl.Styles("MinFactors")

        ' 1.00 is the text that corresponds to byte code 0.
        _factorsTbl(GridRows.Normal, GridCols.VSpd) = "1.00"
        _factorsTbl(GridRows.Normal, GridCols.Fan) = "1.00"
        _factorsTbl(GridRows.Normal, GridCols.HumN) = "1.00"
        _factorsTbl(GridRows.Normal, GridCols.HumH) = "1.00"
        _factorsTbl(GridRows.Normal, GridCols.HPmp) = "1.00"
        _factorsTbl(GridRows.Normal, GridCols.BU) = "1.00"

        ' This raises SelectedIndexChanged, but EE is still Nothing at construction, so only the
        ' Test row refresh takes effect.
        _testModeCmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Puts the grid, combo and panel into read-only mode; nothing in this class enables them
    ''' again.
    ''' </summary>
    Public Sub DisableInteraction()
        _factorsTbl.AllowEditing = False
        _testModeCmb.Enabled = False
        _testModePnl.Enabled = False
    End Sub

    Public Sub UpdateUserInterface()
        Dim guidAutoUpdate As Boolean

        If _EnableUIUpdates Then
            _EnableUIUpdates = False

            If Not Me.EE Is Nothing Then
                ' GUIDAutoUpdateAllowed is saved, switched off during the refresh and restored
                ' afterwards.
                guidAutoUpdate = Me.EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            Dim str As String = String.Empty
            If Not _testModeCmb.SelectedItem Is Nothing Then
                str = _testModeCmb.SelectedItem.ToString
            End If

            ' Copies the combo's text into each of the six factor columns of the Test row.
            For i As Integer = 1 To 6
                _factorsTbl(GridRows.Test, i) = str
            Next

            _EnableUIUpdates = True

            If Not Me.EE Is Nothing Then
                EE.GUIDAutoUpdateAllowed = guidAutoUpdate
            End If
        End If
    End Sub

#End Region ' Public Methods

#Region " Event Handlers "

    ''' <summary>
    ''' The memory is updated first, then the Test row text is refreshed from the combo.
    ''' </summary>
    Private Sub testModeCmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _testModeCmb.SelectedIndexChanged
        WriteTestModeToEE()
        UpdateUserInterface()
    End Sub

    Private Sub factorsTbl_CellChanged(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _factorsTbl.CellChanged
        Dim row As GridRows = CType(e.Row, GridRows)
        Dim col As GridCols = CType(e.Col, GridCols)

        ' Only High or Low cells in factor columns 1 to 6 lead to a write to memory.
        If (row = GridRows.High Or row = GridRows.Low) And col > 0 And col < 7 Then
            WriteFactorToEE(CType(e.Row, GridRows), CType(e.Col, GridCols))
        End If
    End Sub

#End Region

#Region " EEPROM Methods "

    Private Sub ReadFromEE()
        ' Skipped when there is no memory object or a read is already in progress.
        If Me.EE IsNot Nothing And Not _readingFromEE Then
            Try
                Dim guidAutoUpdate As Boolean = EE.GUIDAutoUpdateAllowed
                Me.EE.GUIDAutoUpdateAllowed = False
                _EnableUIUpdates = False
                _readingFromEE = True

                Dim factor As Byte

                For col As GridCols = GridCols.VSpd To GridCols.BU
                    ' The stored factor is formatted with two decimals and converted to a byte
                    ' code. GetAdjFactorString turns that code into cell text; code 2, for
                    ' example, becomes "1.13" in the High row and "0.88" in the Low row.
                    factor = CByte(EE.AdjFactor(ColumnToFactor(col - 1), Demand_Level.MaxFactor).ToString(FACTOR_FMT))
                    _factorsTbl(GridRows.High, col) = GetAdjFactorString(Demand_Level.MaxFactor, factor)

                    factor = CByte(EE.AdjFactor(ColumnToFactor(col - 1), Demand_Level.MinFactor).ToString(FACTOR_FMT))
                    _factorsTbl(GridRows.Low, col) = GetAdjFactorString(Demand_Level.MinFactor, factor)
                Next

                ' This raises SelectedIndexChanged, which writes the same mode back; its UI
                ' refresh is skipped because _EnableUIUpdates is False at this point.
                _testModeCmb.SelectedIndex = CInt(EE.TestMode)

                _EnableUIUpdates = True
                _readingFromEE = False

                Me.EE.GUIDAutoUpdateAllowed = guidAutoUpdate
            Catch ex As Exception
                ' Any failure, including a code outside 0 to 3, is rethrown as
                ' CustomerConfigException, and the Finally block still resets both flags.
                Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
            Finally
                _EnableUIUpdates = True
                _readingFromEE = False
            End Try
        End If
    End Sub

    Private Sub WriteFactorToEE(ByVal row As GridRows, ByVal col As GridCols)
        ' Check parameters
        If row <> GridRows.High And row <> GridRows.Low Then
            Throw New ArgumentOutOfRangeException("Only High and Low values can be written to EE")
        End If
        If col <= GridCols.Hdr Or col >= GridCols.Footer Then
            Throw New ArgumentOutOfRangeException("Column index must be that of a factor column")
        End If

        If Me.EE IsNot Nothing And Not _readingFromEE Then
            ' The High row writes the MaxFactor level and the Low row the MinFactor level; the
            ' cell text is turned back into a code, so "0.88" becomes 2.
            Dim level As Demand_Level = Demand_Level.MaxFactor
            If row = GridRows.Low Then level = Demand_Level.MinFactor
            EE.AdjFactor(ColumnToFactor(col - 1), level) = GetAdjFactorByte(Me._factorsTbl(row, col).ToString)
        End If
    End Sub

    Private Sub WriteTestModeToEE()
        If Me.EE IsNot Nothing Then
            ' SelectedIndex is cast directly, so the order of the combo items decides the
            ' Test_Mode value stored.
            EE.TestMode = CType(_testModeCmb.SelectedIndex, Test_Mode)
        End If
    End Sub

#End Region

#Region " Adj Factor Conversion "

    ''' <summary>
    ''' A High text and its Low counterpart share one code ("1.15" and "0.85" are both 3), so one
    ''' mapping serves both rows. The text must match exactly with two decimals; anything else
    ''' throws.
    ''' </summary>
    Private Function GetAdjFactorByte(ByVal valueStr As String) As Byte
        ' Convert Adjust Factor String to Adjust Factor Byte

        Select Case valueStr
            Case "1.00"
                Return CByte(0)
            Case "1.10", "0.90"
                Return CByte(1)
            Case "1.13", "0.88"
                Return CByte(2)
            Case "1.15", "0.85"
                Return CByte(3)

            Case Else
                Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor string value")
        End Select
    End Function

    ''' <summary>
    ''' Inverse of GetAdjFactorByte: the level selects the above-1 text for MaxFactor and the
    ''' below-1 text for MinFactor.
    ''' </summary>
    Private Function GetAdjFactorString(ByVal level As Demand_Level, ByVal valueByte As Byte) As String
        ' Convert Adjust Factor Byte to Adjust Factor String
        Select Case valueByte
            Case 0
                Return "1.00"
            Case 1
                If level = Demand_Level.MaxFactor Then Return "1.10"
                Return "0.90"
            Case 2
                If level = Demand_Level.MaxFactor Then Return "1.13"
                Return "0.88"
            Case 3
                If level = Demand_Level.MaxFactor Then Return "1.15"
                Return "0.85"

            Case Else
                Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor byte value")
        End Select
    End Function

#End Region

#Region " Grid helper methods "

    Private Sub testModeCmb_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _testModeCmb.Enter
        ' The help text for the combo is its tooltip.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(CType(sender, Control)))
    End Sub

    Private Sub factorsTbl_AfterSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles _factorsTbl.AfterSelChange
        SetFactorsHelpText()
    End Sub

    Private Sub factorsTbl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _factorsTbl.Enter
        SetFactorsHelpText()
    End Sub

    Private Sub SetFactorsHelpText()
        Dim r1, c1 As Integer
        'Get the anchor of the selection, if more than a singe cell is selected
        If Not _factorsTbl.Selection.IsSingleCell Then
            RaiseEvent HelpTextChanged(String.Empty)
        End If

        ' The top-left cell of the selection picks the help text. Its row selects the max
        ' designator, the min designator or the test-mode help, and its column minus one indexes
        ' the designator arrays.
        r1 = _factorsTbl.Selection.r1
        c1 = _factorsTbl.Selection.c1

        Select Case CType(r1, GridRows)
            Case GridRows.High
                RaiseEvent HelpTextChanged(String.Format(HelpFctFmt, Col2MaxFctSym(c1 - 1)))
            Case GridRows.Low
                RaiseEvent HelpTextChanged(String.Format(HelpFctFmt, Col2MinFctSym(c1 - 1)))
            Case GridRows.Test
                ' Help for the Test row depends on the combo selection, not on the column.
                RaiseEvent HelpTextChanged(String.Format(HelpTestFmt, TestModeHelp(_testModeCmb.SelectedIndex)))
            Case Else
                RaiseEvent HelpTextChanged(String.Empty)
        End Select

    End Sub

#End Region

End Class
