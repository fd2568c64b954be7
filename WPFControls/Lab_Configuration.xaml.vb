' A WPF user control that lists the lab-visible parameters of a UserMemory image in the FlexGrid
' g1, showing each value as hex, ASCII and decimal. Assigning EE rebuilds the grid. The radio
' buttons set CurrentMode, and CurrentMode picks which single value column can be edited and how
' the edited text is parsed. A finished cell edit is range-checked, written into the memory at the
' parameter's offset and flagged as overridden; then the grid is rebuilt and MemoryChanged is
' raised. Right-clicking a row toggles that parameter's override flag through a one-item context
' menu. Apply writes the default column chosen in cmbHP into every listed parameter.
Option Explicit On

Imports System.Windows.Controls
Imports System.Windows.Media
Imports C1.WPF.FlexGrid
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib

Public Class Lab_Configuration

    ''' <summary>
    ''' The memory image that every grid row reads from and every edit writes into. Set EE before
    ''' editing, right-clicking or pressing Apply, since those handlers use it without a null check.
    ''' </summary>
    Private WithEvents m_EE As UserMemory

    ''' <summary>
    ''' Raised with the same memory object after a cell edit has been written or defaults have been
    ''' applied. Rejected edits return before this is raised.
    ''' </summary>
    Public Event MemoryChanged(ByVal EE As UserMemory)

    ''' <summary>
    ''' Selects which value column is editable and whether ValidateEdit parses text as characters,
    ''' decimal or hex.
    ''' </summary>
    Public Enum Mode
        hexval
        decval
        ascval
    End Enum

    Private Enum m_units
        rpm
        minutes
        base36
        ascii
        raw
    End Enum
    ''' <summary>
    ''' Changed by rb_Checked and by the DisplayMode setter; decimal until then.
    ''' </summary>
    Private CurrentMode As Mode = Lab_Configuration.Mode.decval
    ''' <summary>
    ''' Assigned to g1 only by RightClick. Its Closed event detaches the MenuItem1 handlers that
    ''' RightClick attached.
    ''' </summary>
    Private WithEvents ContextMenu1 As New ContextMenu
    Private MenuItem1 As New MenuItem
    ''' <summary>
    ''' Set by RightClick during a right-click on a data row and consumed on the following mouse-up.
    ''' If the flag is still False at mouse-up, the grid's context menu is removed, so right-clicks
    ''' elsewhere show no menu.
    ''' </summary>
    Private _mouseOverRow As Boolean = False


    ''' <summary>
    ''' Assigning Nothing is ignored and keeps the previous memory. Any other value rebuilds the
    ''' grid and refreshes the serial-number and firmware boxes.
    ''' </summary>
    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            If value Is Nothing Then Exit Property
            m_EE = value
            PopulateEditorGrid()

            txtSerialNumber.Text = EE.SerialNumberAsBase36
            txtFirmware.Text = m_EE.Firmware

        End Set
    End Property


    ''' <summary>
    ''' Setting this only reconfigures the value columns. The radio buttons are left as they are.
    ''' </summary>
    Public Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal iMode As Mode)
            CurrentMode = iMode
            ConfigureEditingMode()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds every row from the memory map on each call, so that all three representations are
    ''' derived again from memory after any write. A map row is listed only when Parameter is
    ''' non-null and GUI_Lab is "Y". The cell factory and its RightClick hookup are also replaced on
    ''' each call.
    ''' </summary>
    Private Sub PopulateEditorGrid()

        If m_EE Is Nothing Then Exit Sub

        ' The shaded columns are the ones made read-only further down.
        colParameter.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
        colID.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
        colDescription.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
        colOffset.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)


        ' Clearing first keeps repeated rebuilds from stacking duplicate rows.
        g1.Rows.Clear()

        Dim EETable As DataTable = m_EE.EEMap.EETable

        For Each r As DataRow In EETable.Rows
            If Not r.IsNull("Parameter") Then
                If Not r.IsNull("GUI_Lab") AndAlso r("GUI_Lab") = "Y" Then
                    Dim strName As String = CType(r("Parameter"), String)
                    ' The offset comes from the map by name; CType throws if it does not fit a
                    ' UInt16.
                    Dim iOffset As UInt16 = CType(m_EE.EEMap.OffsetOfParameter(strName), UInt16)
                    Dim strHex As String = ""
                    Dim strAsc As String = ""
                    Dim strDec As String = ""
                    Dim strDescription As String = ""
                    If Not r.IsNull("Parameter_Description") Then
                        strDescription = CStr(r("Parameter_Description"))
                    End If

                    ' Size codes are B for byte, W for word and L for long word. U and any other
                    ' code are read as one byte. Parameter_Size must be non-null here, or
                    ' DirectCast throws.
                    Select Case DirectCast(r("Parameter_Size"), String)
                        Case "B"
                            strDec = EE.ByteValueAt(iOffset).ToString
                            ' Example: a byte of 65 gives hex "41", ASCII "A" and decimal "65". A
                            ' byte of 7 gives "07" and ".".
                            strHex = ValueAsHex(EE.ByteValueAt(iOffset), 2)
                            strAsc = ValueAsASCII(EE.ByteValueAt(iOffset))

                        Case "W"
                            strDec = EE.WordValueAt(iOffset).ToString
                            strHex = ValueAsHex(EE.WordValueAt(iOffset), 4S)
                            strAsc = ValueAsASCII(EE.WordValueAt(iOffset))

                        Case "L"
                            strDec = EE.LongWordValueAt(iOffset).ToString
                            strHex = ValueAsHex(EE.LongWordValueAt(iOffset), 8S)
                            strAsc = ValueAsASCII(EE.LongWordValueAt(iOffset))

                        Case "U"
                            strDec = EE.ByteValueAt(iOffset).ToString
                            strHex = ValueAsHex(EE.ByteValueAt(iOffset), 2)
                            strAsc = ValueAsASCII(EE.ByteValueAt(iOffset))

                        Case Else
                            strDec = EE.ByteValueAt(iOffset).ToString
                            strHex = ValueAsHex(EE.ByteValueAt(iOffset), 2)
                            strAsc = ValueAsASCII(EE.ByteValueAt(iOffset))

                    End Select

                    ' Column positions are fixed: 0 ID, 1 name, 2 offset, 3 hex, 4 ASCII, 5
                    ' decimal, 6 description. ValidateEdit and RightClick depend on ID being
                    ' column 0 and on the values sitting in columns 3 to 5.
                    g1.Rows.Add(New C1.WPF.FlexGrid.Row)
                    g1.Item(g1.Rows.Count - 1, 0) = CStr(r("ID").ToString)
                    g1.Item(g1.Rows.Count - 1, 1) = strName
                    g1.Item(g1.Rows.Count - 1, 2) = iOffset
                    g1.Item(g1.Rows.Count - 1, 3) = strHex
                    g1.Item(g1.Rows.Count - 1, 4) = strAsc
                    g1.Item(g1.Rows.Count - 1, 5) = strDec
                    g1.Item(g1.Rows.Count - 1, 6) = strDescription


                End If
            End If
        Next

        ' The editable column follows CurrentMode, as ValidateEdit parses by it.
        If rbAscii.IsChecked Then
            colAscii.IsReadOnly = False
            colDecimal.IsReadOnly = True
            colHex.IsReadOnly = True
        ElseIf rbDecimal.IsChecked Then
            colAscii.IsReadOnly = True
            colDecimal.IsReadOnly = False
            colHex.IsReadOnly = True
        ElseIf rbHex.IsChecked Then
            colAscii.IsReadOnly = True
            colDecimal.IsReadOnly = True
            colHex.IsReadOnly = False
        End If
        ' This runs after the radio-button block and sets the same three flags from CurrentMode,
        ' so CurrentMode decides where the two differ. It also paints the editable column white.
        ConfigureEditingMode()



        colDescription.IsReadOnly = True
        colParameter.IsReadOnly = True
        colID.IsReadOnly = True
        colOffset.IsReadOnly = True

        ' A new factory is made on every rebuild. It receives the memory and raises RightClick
        ' with a grid row number.
        Dim CF As New ColoredCellFactory()
        CF.EE = EE
        CF.OverrideType = ColoredCellFactory.OverrideTypes.Header
        AddHandler CF.RightClick, AddressOf RightClick
        g1.CellFactory = CF
        g1.InvalidateVisual()
    End Sub

    ''' <summary>
    ''' Format "X" gives uppercase hex with no leading zeros, and PadLeft widens the result but
    ''' never truncates. For example, 10 at width 2 gives "0A", and 0x1A3 at width 2 stays "1A3".
    ''' </summary>
    Private Function ValueAsHex(ByVal iVal As Int16, ByVal width As Int16) As String
        Return Format(iVal, "X").PadLeft(width, CChar("0"))
    End Function

    Private Function ValueAsHex(ByVal iVal As Byte, ByVal width As Int16) As String
        Return Format(iVal, "X").PadLeft(width, CChar("0"))
    End Function

    Private Function ValueAsHex(ByVal iVal As Int32, ByVal width As Int16) As String
        Return Format(iVal, "X").PadLeft(width, CChar("0"))
    End Function

    Private Function ValueAsHex(ByVal iVal As Int64, ByVal width As Int16) As String
        Return Format(iVal, "X").PadLeft(width, CChar("0"))
    End Function

    ''' <summary>
    ''' Formats the character's code rather than the character itself.
    ''' </summary>
    Private Function ValueAsHex(ByVal iVal As Char, ByVal width As Int16) As String
        Return Format(Asc(iVal), "X").PadLeft(width, CChar("0"))
    End Function


    ''' <summary>
    ''' Codes 32 through 127 become their character; anything else becomes "." so the column stays
    ''' one readable character wide.
    ''' </summary>
    Private Function ValueAsASCII(ByVal iVal As Byte) As String

        Dim rtn As String

        If iVal < 32 Then
            rtn = "."
        ElseIf iVal > 127 Then
            rtn = "."
        Else
            rtn = CStr(Chr(iVal))
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' The wider overloads return decimal digits, so the ASCII column for a word or long word shows
    ''' a number rather than characters.
    ''' </summary>
    Private Function ValueAsASCII(ByVal iVal As Int16) As String
        Return iVal.ToString
    End Function

    Private Function ValueAsASCII(ByVal iVal As Int32) As String
        Return iVal.ToString
    End Function

    Private Function ValueAsASCII(ByVal iVal As Int64) As String
        Return iVal.ToString
    End Function

    ''' <summary>
    ''' Makes the grid read-only and disables every input on the control. Nothing in this class
    ''' enables them again.
    ''' </summary>
    Public Sub DisableInteraction()
        g1.IsReadOnly = True
        txtHelp.IsEnabled = False
        txtFirmware.IsEnabled = False
        txtSerialNumber.IsEnabled = False
        btnApply.IsEnabled = False
        cmbHP.IsEnabled = False
        rbAscii.IsEnabled = False
        rbDecimal.IsEnabled = False
        rbHex.IsEnabled = False
    End Sub


    ''' <summary>
    ''' Returns whichever of the three texts matches CurrentMode.
    ''' </summary>
    Private Function EntryValue(ByVal decVal As String, ByVal ascVal As String, ByVal hexVal As String) As String

        EntryValue = Nothing

        Select Case CurrentMode
            Case Lab_Configuration.Mode.ascval
                EntryValue = ascVal
            Case Lab_Configuration.Mode.decval
                EntryValue = decVal
            Case Lab_Configuration.Mode.hexval
                EntryValue = hexVal
        End Select

    End Function

    ''' <summary>
    ''' Leaves exactly one value column editable and white, with the other two read-only and shaded.
    ''' Rows are untouched, so no rebuild is needed after a mode change.
    ''' </summary>
    Private Sub ConfigureEditingMode()

        Select Case CurrentMode
            Case Mode.ascval
                colAscii.IsReadOnly = False
                colDecimal.IsReadOnly = True
                colHex.IsReadOnly = True
                colAscii.Background = New SolidColorBrush(System.Windows.Media.Colors.White)
                colDecimal.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
                colHex.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
            Case Mode.decval
                colAscii.IsReadOnly = True
                colDecimal.IsReadOnly = False
                colHex.IsReadOnly = True
                colAscii.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
                colDecimal.Background = New SolidColorBrush(System.Windows.Media.Colors.White)
                colHex.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
            Case Mode.hexval
                colAscii.IsReadOnly = True
                colDecimal.IsReadOnly = True
                colHex.IsReadOnly = False
                colAscii.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
                colDecimal.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
                colHex.Background = New SolidColorBrush(System.Windows.Media.Colors.White)
        End Select


    End Sub

    ''' <summary>
    ''' A right-click that did not land on a row (RightClick did not run) clears the menu; the flag
    ''' is reset for the next click.
    ''' </summary>
    Private Sub g1_MouseRightButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles g1.MouseRightButtonUp
        If Not _mouseOverRow Then g1.ContextMenu = Nothing
        _mouseOverRow = False
    End Sub

    ''' <summary>
    ''' The row number comes from the cell factory. The parameter is found through the ID in column
    ''' 0, and its name is stored in MenuItem1.DataContext so that MenuItem1_Checked knows which
    ''' parameter to change.
    ''' </summary>
    Private Sub RightClick(ByVal RowNumber As Integer)
        _mouseOverRow = True

        'Determine parameter
        Dim ID As String = CStr(g1(RowNumber, 0))

        Dim dr As DataRow = m_EE.EEMap.GetRowForID(ID)

        If dr IsNot Nothing Then
            Dim ParameterName As String = CStr(dr("Parameter"))
            'Capture if it is locked
            MenuItem1.IsChecked = EE.Override(ParameterName)

            MenuItem1.DataContext = ParameterName

            ' These stay attached only while the menu is open and are removed in
            ' ContextMenu1_Closing.
            AddHandler MenuItem1.Checked, AddressOf MenuItem1_Checked
            AddHandler MenuItem1.Unchecked, AddressOf MenuItem1_Checked

            g1.ContextMenu = ContextMenu1
        End If


    End Sub

    ''' <summary>
    ''' Although the method is named Closing, it handles Closed.
    ''' </summary>
    Private Sub ContextMenu1_Closing(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenu1.Closed
        RemoveHandler MenuItem1.Checked, AddressOf MenuItem1_Checked
        RemoveHandler MenuItem1.Unchecked, AddressOf MenuItem1_Checked
    End Sub


    ''' <summary>
    ''' Reacts only while the menu is open, which filters out IsChecked changes made by RightClick.
    ''' It writes the override flag and then rebuilds the grid. MemoryChanged is not raised here.
    ''' </summary>
    Private Sub MenuItem1_Checked(ByVal sender As Object, ByVal e As EventArgs)
        If ContextMenu1.IsOpen Then
            Dim NewValue As Boolean = CType(CType(sender, MenuItem).IsChecked, Boolean)
            Dim name As String = CType(CType(sender, MenuItem).DataContext, String)
            EE.Override(name) = NewValue
            PopulateEditorGrid()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the single checkable item each time the grid loads. The Clear keeps reloads from
    ''' stacking items, and the new instance replaces the one RightClick refers to.
    ''' </summary>
    Private Sub g1_Loaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles g1.Loaded
        ContextMenu1.Items.Clear()
        MenuItem1 = New MenuItem
        MenuItem1.IsCheckable = True
        MenuItem1.Header = "Overidden"
        ContextMenu1.Items.Add(MenuItem1)
        g1.InvalidateVisual()
    End Sub

    ''' <summary>
    ''' Reads which button is checked rather than using sender, so all three buttons share one
    ''' handler.
    ''' </summary>
    Private Sub rb_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDecimal.Checked, rbAscii.Checked, rbHex.Checked
        If rbDecimal.IsChecked Then
            CurrentMode = Mode.decval
        ElseIf rbAscii.IsChecked Then
            CurrentMode = Mode.ascval
        ElseIf rbHex.IsChecked Then
            CurrentMode = Mode.hexval
        End If
        ConfigureEditingMode()
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends. Header rows and any column other than 3 to 5 are cancelled. Text
    ''' is parsed according to CurrentMode, not according to the edited column. When an edit is
    ''' rejected, the editor text is rewritten from g1.Cells and the method exits without cancelling
    ''' the edit and without raising MemoryChanged.
    ''' </summary>
    Private Sub g1_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.WPF.FlexGrid.CellEditEventArgs) Handles g1.CellEditEnding

        If e.Row < 0 Then
            e.Cancel = True
            Exit Sub
        End If

        If e.Column <> 3 And e.Column <> 4 And e.Column <> 5 Then
            e.Cancel = True
            Exit Sub
        End If

        Try


            ' The cast chain requires the editor to be a Border that holds the combo box.
            Dim EditText As String = CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text

            ' The map row is found by the ID held in the edited grid row's ID column.
            Dim dr As DataRow = m_EE.EEMap.GetRowForID(CStr(g1(e.Row, 0)))

            Dim intMax As Int32
            Dim intMin As Int32
            ' The map row's second field, taken by position, is the key this method later passes
            ' to Override.
            Dim strNumberType As String = DirectCast(dr.ItemArray(1), String)
            Dim iOffset_Dec As UInt16 = CType(dr("Offset_Dec"), UInt16)

            ' With no limits in the map, the range is 0 to 65535. For a byte parameter, entering
            ' 300 passes this check, but CByte then overflows, and the inner Catch restores the
            ' editor.
            If Not dr.IsNull("Internal_Max_Value") Then

                'Handle variable parameters
                intMax = CType(dr("Internal_Max_Value"), Int32)
            Else
                intMax = UInt16.MaxValue
            End If

            If Not dr.IsNull("Internal_Min_Value") Then
                'Handle variable parameters
                intMin = CType(dr("Internal_Min_Value"), Int32)
            Else
                intMin = 0
            End If

            ' A null size is treated as a byte. An unrecognized code leaves param_type at the
            ' enum's default.
            Dim param_type As MemoryChangeInfo.mem_type

            If Not dr.IsNull("Parameter_Size") Then
                Select Case DirectCast(dr("Parameter_Size"), String)
                    Case "B"
                        param_type = MemoryChangeInfo.mem_type.type_byte
                    Case "W"
                        param_type = MemoryChangeInfo.mem_type.type_Uint16
                    Case "L"
                        param_type = MemoryChangeInfo.mem_type.type_Uint32
                    Case "U"
                        param_type = MemoryChangeInfo.mem_type.type_byte
                End Select
            Else
                param_type = MemoryChangeInfo.mem_type.type_byte
            End If


            Select Case CurrentMode
                Case Mode.ascval

                    ' The maximum text length is one character for a byte, two for a word and four
                    ' for a long word. Longer text restores the editor and exits.
                    Select Case param_type
                        Case MemoryChangeInfo.mem_type.type_byte
                            If EditText.Length > 1 Then
                                CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                                Exit Sub
                            End If
                        Case MemoryChangeInfo.mem_type.type_Uint32
                            If EditText.Length > 4 Then
                                CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                                Exit Sub
                            End If
                        Case MemoryChangeInfo.mem_type.type_Uint16
                            If EditText.Length > 2 Then
                                CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                                Exit Sub
                            End If
                        Case MemoryChangeInfo.mem_type.type_string
                            If EditText.Length > 1 Then
                                CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                                Exit Sub
                            End If
                    End Select

                    If EditText.Length > 0 Then
                        ' Each character fills its own byte from the offset on, the first in the
                        ' high byte as the hex column shows it. Empty text stores Nothing.
                        For i As Integer = 0 To EditText.Length - 1
                            m_EE.AsciiValueAt(Convert.ToInt16(iOffset_Dec + i)) = EditText(i)
                        Next
                    Else
                        m_EE.AsciiValueAt(Convert.ToInt16(iOffset_Dec)) = Nothing
                    End If
                    ' Flags the parameter as overridden even when the text was empty.
                    m_EE.Override(strNumberType) = True
                    PopulateEditorGrid()

                Case Mode.decval
                    Dim newcellvalue As Int32
                    Try
                        ' Text that is not a number goes to the inner Catch. For example, "-5"
                        ' parses but is rejected when the minimum is 0.
                        newcellvalue = Int32.Parse(EditText)
                        If (newcellvalue > intMax) Or (newcellvalue < intMin) Then
                            CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                            Exit Sub
                        End If

                        Select Case param_type
                            Case MemoryChangeInfo.mem_type.type_byte
                                m_EE.ByteValueAt(iOffset_Dec) = CByte(newcellvalue)
                            Case MemoryChangeInfo.mem_type.type_Uint32
                                ' The long word receives the Int32 directly; only the range check
                                ' above bounds it.
                                m_EE.LongWordValueAt(iOffset_Dec) = newcellvalue
                            Case MemoryChangeInfo.mem_type.type_Uint16
                                m_EE.WordValueAt(iOffset_Dec) = newcellvalue
                        End Select

                        m_EE.Override(strNumberType) = True
                        PopulateEditorGrid()
                    Catch ex As Exception
                        CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                        Exit Sub
                    End Try
                Case Mode.hexval

                    Dim newcellvalue As Int32
                    Try
                        ' AllowHexSpecifier accepts bare digits only, so "FF" gives 255 and "0xFF"
                        ' is rejected. "FFFFFFFF" parses to -1, which fails a minimum of 0.
                        newcellvalue = Int32.Parse(EditText, Globalization.NumberStyles.AllowHexSpecifier)
                        If (newcellvalue > intMax) Or (newcellvalue < intMin) Then
                            CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                            Exit Sub
                        End If

                        Select Case param_type
                            Case MemoryChangeInfo.mem_type.type_byte
                                m_EE.ByteValueAt(iOffset_Dec) = CByte(newcellvalue)
                            Case MemoryChangeInfo.mem_type.type_Uint32
                                m_EE.LongWordValueAt(iOffset_Dec) = newcellvalue
                            Case MemoryChangeInfo.mem_type.type_Uint16
                                m_EE.WordValueAt(iOffset_Dec) = newcellvalue
                        End Select

                        m_EE.Override(strNumberType) = True
                        PopulateEditorGrid()
                    Catch ex As Exception
                        CType(CType(CType(e.Editor, Border).Child, C1.WPF.FlexGrid.C1FlexComboBox), TextBox).Text = g1.Cells(e.Row, e.Column).ToString
                        Exit Sub
                    End Try

            End Select
            ' Reached only when no branch exited early.
            RaiseEvent MemoryChanged(EE)
        Catch ex As Exception
            ' Any other failure, such as an ID with no map row or an editor of a different shape,
            ' is wrapped and rethrown.
            Throw New LabEditorException("Error validating data entry", ex)
        End Try
    End Sub


    Private Sub g1_EnterCell(ByVal sender As Object, ByVal e As C1.WPF.FlexGrid.CellRangeEventArgs) Handles g1.SelectionChanged

    End Sub

    ''' <summary>
    ''' Does nothing when cmbHP has no selection. The selected text picks a default column, with "1"
    ''' and unrecognized text both using Parameter_Default. Only values that differ from the default
    ''' are written and flagged as overridden. Rows are then rebuilt and MemoryChanged is raised
    ''' once. This handler has no Try, so parse errors propagate.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If cmbHP.SelectedItem IsNot Nothing Then
            Dim HP As String = cmbHP.SelectedItem.ToString
            Dim strColumn As String
            Select Case HP
                Case "1/4"
                    strColumn = "Parameter_Default_1_4"
                Case "1/2"
                    strColumn = "Parameter_Default_1_2"
                Case "1"
                    strColumn = "Parameter_Default"
                Case "1/3"
                    strColumn = "Parameter_Default_1_3"
                Case "3/4"
                    strColumn = "Parameter_Default_3_4"
                Case Else
                    strColumn = "Parameter_Default"
            End Select

            Dim EETable As DataTable = m_EE.EEMap.EETable

            Dim irow As Integer
            For irow = 0 To EETable.Rows.Count - 1
                Dim dr As DataRow = EETable.Rows(irow)
                If Not dr.IsNull("Parameter") Then
                    If Not dr.IsNull("GUI_Lab") AndAlso dr("GUI_Lab") = "Y" Then
                        Dim strParam As String = CStr(dr("Parameter"))
                        Dim strDefault As String
                        ' A map without the chosen column throws here rather than falling back.
                        If Not dr.IsNull(strColumn) Then
                            strDefault = CType(dr(strColumn), String)
                        Else
                            strDefault = ""
                        End If

                        ' A missing or empty default writes zero.
                        If strDefault = "" Then strDefault = "0"


                        Select Case DirectCast(dr("Parameter_Size"), String)
                            Case "B"
                                ' Int16.Parse throws for text outside the Int16 range. Values
                                ' inside it are masked to the low byte, so "300" becomes 300 And
                                ' 255 = 44.
                                If m_EE.ByteValueAt(strParam) = (Int16.Parse(strDefault) And &HFF) Then
                                    'do not need to overwrite
                                Else
                                    m_EE.ByteValueAt(strParam) = CByte(Int16.Parse(strDefault) And &HFF)
                                    m_EE.Override(strParam) = True
                                End If
                            Case "W"
                                If m_EE.WordValueAt(strParam) = (Int32.Parse(strDefault) And &HFFFF) Then
                                    'do not need to overwrite
                                Else
                                    ' Masked to 16 bits: "70000" becomes 70000 And 65535 = 4464.
                                    m_EE.WordValueAt(strParam) = Int32.Parse(strDefault) And &HFFFF
                                    m_EE.Override(strParam) = True
                                End If
                            Case "L"
                                If m_EE.LongWordValueAt(strParam) = Int64.Parse(strDefault) Then
                                    'do not need to overwrite
                                Else
                                    ' Long words are written unmasked from Int64.Parse.
                                    m_EE.LongWordValueAt(strParam) = Int64.Parse(strDefault)
                                    m_EE.Override(strParam) = True
                                End If
                            Case "U"
                                If m_EE.ByteValueAt(strParam) = (Int32.Parse(strDefault) And &HFF) Then
                                    'do not need to overwrite
                                Else
                                    'Paramater bit array
                                    m_EE.ByteValueAt(strParam) = CByte(Int32.Parse(strDefault) And &HFF)
                                    m_EE.Override(strParam) = True
                                End If
                            Case Else
                                'should not be able to get to this point
                                If m_EE.ByteValueAt(strParam) <> (Int32.Parse(strDefault) And &HFF) Then
                                    ' Uses the same byte masking as B but tests for inequality
                                    ' instead.
                                    m_EE.ByteValueAt(strParam) = CByte(Int32.Parse(strDefault) And &HFF)
                                    m_EE.Override(strParam) = True
                                End If
                        End Select
                    End If
                End If
            Next

            ' A single rebuild and a single event cover all rows changed above.
            PopulateEditorGrid()
            RaiseEvent MemoryChanged(EE)
        End If

    End Sub


End Class
