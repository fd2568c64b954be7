' Shows and edits the parameters of a memory image in a grid on a user control. Each editable
' parameter in the image's map table becomes one row, with ID, name, offset, hex, ASCII and
' decimal columns and a description. Setting EE clears Initialized, so PopulateEditorGrid first
' runs InitializeGrid to build the rows and then refreshes the value columns from the image. Cell
' edits, applied defaults and override toggles write into the image, and edits and defaults then
' call PopulateEditorGrid to redraw. CurrentMode, set by the radio buttons or DisplayMode, picks
' the one value column that accepts edits and decides how ValidateEdit parses the text.
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib

Partial Public Class Lab_Configuration
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Initialized stays False until InitializeGrid has built the rows, which keeps g1_EnterCell
    ''' idle while the grid is being filled.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Initialized = False

    End Sub

    ''' <summary>
    ''' The image being edited; every grid row looks up its parameter through this object's EEMap.
    ''' </summary>
    Private WithEvents m_EE As UserMemory
    ''' <summary>
    ''' False means the grid rows must be rebuilt before values are refreshed. It is set True only
    ''' at the end of a successful InitializeGrid.
    ''' </summary>
    Private Initialized As Boolean = False

    Private Enum m_units
        rpm = 0
        minutes = 1
        base36 = 2
        ascii = 3
        raw = 4
    End Enum

    ''' <summary>
    ''' Style for read-only cells (LightSteelBlue), made from a copy of the Normal style in
    ''' InitializeGrid.
    ''' </summary>
    Private gstyle As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' The grid's own Normal style, used to show the one value column that can be edited.
    ''' </summary>
    Private nstyle As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' Cyan style applied to column 1 of a row whose parameter has its override flag set.
    ''' </summary>
    Private onstyle As C1.Win.C1FlexGrid.CellStyle

    ''' <summary>
    ''' The integer values 0, 1 and 2 match the Tag text "0", "1" and "2" that
    ''' rbDisplayMode_CheckedChanged maps onto these modes.
    ''' </summary>
    Public Enum Mode
        hexval = 0
        decval = 1
        ascval = 2
    End Enum

    ''' <summary>
    ''' This must match the radio button checked in the designer (rbDecimal). InitializeGrid unlocks
    ''' the column for CurrentMode, and ValidateEdit parses by CurrentMode.
    ''' </summary>
    Private CurrentMode As Mode = Mode.decval

    ''' <summary>
    ''' Setting Nothing is ignored and keeps the current image. Any other value forces a full
    ''' rebuild of the grid.
    ''' </summary>
    Public Property EE() As UserMemory
        Get
            Return Me.m_EE
        End Get
        Set(ByVal Value As UserMemory)
            If Value Is Nothing Then
                Return
            Else
                Me.m_EE = Value
                ' Clearing the flag before the refresh makes PopulateEditorGrid call
                ' InitializeGrid, so rows come from the new image's map table rather than the old
                ' one.
                Initialized = False
                PopulateEditorGrid()

                Me.txtFirmware.Text = m_EE.Firmware
            End If
        End Set

    End Property

    Public Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal Value As Mode)

            ' Changing the mode here only relocks the columns; cell values are not reread.
            CurrentMode = Value
            ConfigureEditingMode()
        End Set
    End Property

    ''' <summary>
    ''' Refreshes the hex, ASCII and decimal cells of the existing rows from the image, building the
    ''' rows first when Initialized is False. Each row's ID in column 0 is used to look its map row
    ''' up again, so the grid and the map table must share IDs.
    ''' </summary>
    Private Sub PopulateEditorGrid()

        If m_EE Is Nothing Then Exit Sub
        If Not Initialized Then
            InitializeGrid()
        End If

        Dim r As Integer
        Dim id As Long
        Dim param As String
        Dim offset As UInt16

        Dim SaveRow As Integer

        'Save row info before replacing grid.
        SaveRow = g1.Row
        ' Redraw is turned off during the loop so the grid is repainted once, and the saved row
        ' restores the user's selection afterwards.
        g1.Redraw = False

        ' Row 0 is the header, so data rows start at 1.
        For r = 1 To g1.Rows.Count - 1
            ' The ID cell text is converted back to a Long through the String, and then used to
            ' find the map row.
            id = CStr(g1.Item(r, 0))
            Dim dr As DataRow = m_EE.EEMap.GetRowForID(id)

            offset = CUShort(dr("Offset_Dec"))
            param = CStr(dr("Parameter"))

            Dim decVal As String
            Dim asciVal As String
            Dim hexVal As String

            ' "U" and any unlisted size code are read as a single byte, like "B". For example a
            ' word holding 255 gives decimal "255" and hex "00FF".
            Select Case DirectCast(dr("Parameter_Size"), String)
                Case "B"
                    decVal = EE.ByteValueAt(offset)
                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
                Case "W"
                    decVal = EE.WordValueAt(offset)
                    hexVal = ValueAsHex(EE.WordValueAt(offset), 4S)
                    asciVal = ValueAsASCII(EE.WordValueAt(offset))
                Case "L"
                    decVal = EE.LongWordValueAt(offset)
                    hexVal = ValueAsHex(EE.LongWordValueAt(offset), 8S)
                    asciVal = ValueAsASCII(EE.LongWordValueAt(offset))
                Case "U"
                    decVal = EE.ByteValueAt(offset)
                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
                Case Else
                    decVal = EE.ByteValueAt(offset)
                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
            End Select

            'Hex, ascii, decimal values updated here.
            g1.Item(r, 3) = hexVal.ToUpper
            g1.Item(r, 4) = asciVal
            g1.Item(r, 5) = decVal.ToUpper

            ' The tint is reapplied from the image's override flag on every refresh, so column 1
            ' shows the stored state rather than only the cell styles set earlier.
            If EE.Override(param) Then
                g1.SetCellStyle(r, 1, onstyle)
            Else
                g1.SetCellStyle(r, 1, gstyle)
            End If
        Next
        g1.Row = SaveRow
        g1.Redraw = True

        txtSerialNumber.Text = EE.SerialNumberAsBase36

    End Sub

    ''' <summary>
    ''' Clears every row except the header, then adds one row per map entry that has a Parameter and
    ''' has GUI_Lab equal to "Y". The column order in AddItem is ID, parameter, offset, hex, ASCII,
    ''' decimal and description, which is the order the rest of the class reads by index.
    ''' </summary>
    Private Sub InitializeGrid()

        If m_EE Is Nothing Then Exit Sub

        ' Two named styles are added from copies of Normal, so changing their colours leaves
        ' Normal itself unchanged.
        gstyle = g1.Styles.Add("Locked", g1.Styles("Normal"))
        gstyle.BackColor = Color.LightSteelBlue
        nstyle = g1.Styles("Normal")

        onstyle = g1.Styles.Add("Overidden", g1.Styles("Normal"))
        onstyle.BackColor = Color.Cyan

        Dim dr As DataRow, i As Integer, dt As DataTable
        Dim mid As Long
        Dim param As String
        Dim offset As UInt16
        Dim decVal As String
        Dim asciVal As String
        Dim hexVal As String
        Dim pdesc As String
        Dim editable As Boolean

        Dim SaveRow As Integer

        'Save row info before replacing grid.
        SaveRow = g1.Row
        g1.Redraw = False

        Try
            ' An exception while removing old rows is swallowed, so the rebuild goes on with
            ' whatever rows remain.
            If g1.Rows.Count > 1 Then g1.Rows.RemoveRange(1, g1.Rows.Count - 1)
        Catch ex As Exception
        End Try

        Try

            With g1
                'Lock some columns
                .Cols(0).Style = gstyle
                ' Columns 0, 1, 2 and 6 (ID, name, offset and description) get the locked style,
                ' while the value columns are styled later by mode.
                .Cols(1).Style = gstyle
                .Cols(2).Style = gstyle
                .Cols(6).Style = gstyle

                dt = m_EE.EEMap.EETable

                For i = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)

                    If Not dr.IsNull("Parameter") Then

                        If Not dr.IsNull("GUI_Lab") Then
                            ' Rows with GUI_Lab missing or not exactly "Y" are left out of the
                            ' grid.
                            editable = dr("GUI_Lab") = "Y"
                        Else
                            editable = False
                        End If

                        If editable = True Then

                            mid = dr("ID").ToString
                            param = CStr(dr("Parameter"))
                            ' Here the offset comes from OffsetOfParameter by name, whereas
                            ' PopulateEditorGrid and ValidateEdit read the Offset_Dec column of
                            ' the row.
                            offset = UInt16.Parse(m_EE.EEMap.OffsetOfParameter(param))

                            If Not dr.IsNull("Parameter_Description") Then
                                pdesc = dr("Parameter_Description")
                            Else
                                pdesc = ""
                            End If

                            Select Case DirectCast(dr("Parameter_Size"), String)
                                Case "B"
                                    decVal = EE.ByteValueAt(offset)
                                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
                                Case "W"
                                    decVal = EE.WordValueAt(offset)
                                    hexVal = ValueAsHex(EE.WordValueAt(offset), 4S)
                                    asciVal = ValueAsASCII(EE.WordValueAt(offset))
                                Case "L"
                                    decVal = EE.LongWordValueAt(offset)
                                    hexVal = ValueAsHex(EE.LongWordValueAt(offset), 8S)
                                    asciVal = ValueAsASCII(EE.LongWordValueAt(offset))
                                Case "U"
                                    decVal = EE.ByteValueAt(offset)
                                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
                                Case Else
                                    decVal = EE.ByteValueAt(offset)
                                    hexVal = ValueAsHex(EE.ByteValueAt(offset), 2)
                                    asciVal = ValueAsASCII(EE.ByteValueAt(offset))
                            End Select

                            ' The serial number parameter gets no grid row; its value is shown in
                            ' txtSerialNumber in base 36 instead.
                            If param <> "_nvSerNum" Then
                                g1.AddItem(mid & vbTab & param & vbTab & offset & vbTab & hexVal & vbTab & asciVal _
                                           & vbTab & decVal & vbTab & pdesc)

                            Else
                                Me.txtSerialNumber.Text = EE.SerialNumberAsBase36
                            End If
                        End If
                    End If
                Next

            End With

            ' Editing is first set from the checked radio button, and ConfigureEditingMode below
            ' then sets it again from CurrentMode. That is why CurrentMode's starting value must
            ' match the button checked in the designer.
            g1.Cols(3).AllowEditing = rbHex.Checked
            g1.Cols(4).AllowEditing = rbAscii.Checked
            g1.Cols(5).AllowEditing = rbDecimal.Checked

            If rbHex.Checked Then
                g1.Cols(3).Style = nstyle
                g1.Cols(4).Style = gstyle
                g1.Cols(5).Style = gstyle
            ElseIf rbAscii.Checked Then
                g1.Cols(3).Style = gstyle
                g1.Cols(4).Style = nstyle
                g1.Cols(5).Style = gstyle
            ElseIf rbDecimal.Checked Then
                g1.Cols(3).Style = gstyle
                g1.Cols(4).Style = gstyle
                g1.Cols(5).Style = nstyle
            End If
            ConfigureEditingMode()

            ' This is set only after all rows are added, so EnterCell events raised while the rows
            ' were being built were ignored.
            Initialized = True

            g1.Row = SaveRow
            g1.Redraw = True

        Catch ex As Exception

            ' Any failure while building the rows is rethrown wrapped with context. Initialized
            ' then stays False, so the next refresh tries the rebuild again.
            Throw New LabEditorException("Error Initializing the grid with parameter information", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Overloads by value type. Each formats the value as uppercase hex and pads it on the left
    ''' with zeros to the width. For example Byte 10 with width 2 gives "A" and then "0A".
    ''' </summary>
    Private Function ValueAsHex(ByVal iVal As Short, ByVal width As Short) As String
        Return Format(iVal, "X").PadLeft(width, "0"c)
    End Function

    Private Function ValueAsHex(ByVal iVal As Byte, ByVal width As Short) As String
        Return Format(iVal, "X").PadLeft(width, "0"c)
    End Function

    Private Function ValueAsHex(ByVal iVal As Integer, ByVal width As Short) As String
        Return Format(iVal, "X").PadLeft(width, "0"c)
    End Function

    Private Function ValueAsHex(ByVal iVal As Long, ByVal width As Short) As String
        Return Format(iVal, "X").PadLeft(width, "0"c)
    End Function

    ''' <summary>
    ''' A Char is formatted by its character code, so "A" with width 2 gives "41".
    ''' </summary>
    Private Function ValueAsHex(ByVal iVal As Char, ByVal width As Short) As String
        Return Format(Asc(iVal), "X").PadLeft(width, "0"c)
    End Function

    ''' <summary>
    ''' Printable codes from &amp;H20 up to &amp;H7F become their character and the rest become ".".
    ''' For example &amp;H41 gives "A" and &amp;H1F gives ".".
    ''' </summary>
    Private Function ValueAsASCII(ByVal iVal As Byte) As String
        If iVal < &H20 Then
            Return "."
        ElseIf iVal > &H7F Then
            Return "."
        Else
            Return Chr(iVal)
        End If
    End Function

    ''' <summary>
    ''' The Short, Integer and Long overloads return the number's decimal text, not characters.
    ''' </summary>
    Private Function ValueAsASCII(ByVal iVal As Short) As String
        Return iVal.ToString
    End Function

    Private Function ValueAsASCII(ByVal iVal As Integer) As String
        Return iVal.ToString
    End Function

    Private Function ValueAsASCII(ByVal iVal As Long) As String
        Return iVal.ToString
    End Function

    ''' <summary>
    ''' Returns the string that matches CurrentMode; for a value outside the three modes it returns
    ''' Nothing.
    ''' </summary>
    Private Function EntryValue(ByVal decVal As String, ByVal ascVal As String, ByVal hexVal As String) As String

        Select Case CurrentMode
            Case Mode.ascval

                Return ascVal

            Case Mode.decval
                Return decVal

            Case Mode.hexval
                Return hexVal
        End Select

    End Function
    ''' <summary>
    ''' Makes only the value column for CurrentMode editable and gives it the Normal style, locking
    ''' the other two with the LightSteelBlue style. Columns 3, 4 and 5 are hex, ASCII and decimal.
    ''' </summary>
    Private Sub ConfigureEditingMode()

        Select Case CurrentMode
            Case Mode.ascval

                g1.Cols(3).AllowEditing = False
                g1.Cols(4).AllowEditing = True
                g1.Cols(5).AllowEditing = False

                g1.Cols(3).Style = gstyle
                g1.Cols(4).Style = nstyle
                g1.Cols(5).Style = gstyle

            Case Mode.decval

                g1.Cols(3).AllowEditing = False
                g1.Cols(4).AllowEditing = False
                g1.Cols(5).AllowEditing = True

                g1.Cols(3).Style = gstyle
                g1.Cols(4).Style = gstyle
                g1.Cols(5).Style = nstyle

            Case Mode.hexval

                g1.Cols(3).AllowEditing = True
                g1.Cols(4).AllowEditing = False
                g1.Cols(5).AllowEditing = False

                g1.Cols(3).Style = nstyle
                g1.Cols(4).Style = gstyle
                g1.Cols(5).Style = gstyle

        End Select

    End Sub

    ''' <summary>
    ''' Disables the apply button, the selector, grid editing and the grouped controls, leaving a
    ''' read-only view. Nothing shown here re-enables them.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.btnApply.Enabled = False
        Me.cmbHP.Enabled = False
        g1.AllowEditing = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        grpFirmware.Enabled = False
        Panel1.Enabled = False
    End Sub

    ''' <summary>
    ''' One handler serves all three display radio buttons. The button's Tag text picks the mode,
    ''' and a button with no Tag, or a Tag other than "0" to "2", leaves the mode as it is but still
    ''' relocks the columns.
    ''' </summary>
    Private Sub rbDisplayMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDecimal.CheckedChanged, rbHex.CheckedChanged, rbAscii.CheckedChanged

        If sender Is Nothing Then Exit Sub
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        If rb.Tag Is Nothing Then Exit Sub

        Select Case rb.Tag.ToString
            Case "0"

                CurrentMode = Mode.hexval

            Case "1"
                CurrentMode = Mode.decval

            Case "2"
                CurrentMode = Mode.ascval

        End Select

        ConfigureEditingMode()

    End Sub

    ''' <summary>
    ''' Flips the override flag for the parameter in the selected row. The menu's Checked state was
    ''' set from the image in g1_MouseDown, so negating it gives the new value.
    ''' </summary>
    Private Sub mnuOveridden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOveridden.Click

        Dim bVal As Boolean = Not mnuOveridden.Checked
        ' The parameter name is found from the ID in column 0 of the selected row.
        Dim mid As String = m_EE.EEMap.GetParameterForID(g1.Item(g1.Row, 0))
        m_EE.Override(mid) = bVal

        If bVal Then
            g1.SetCellStyle(g1.Row, 1, onstyle)
        Else
            g1.SetCellStyle(g1.Row, 1, gstyle)
        End If

    End Sub

    ''' <summary>
    ''' Fills txtHelp with the ranges, units, default and size of the parameter in the selected row.
    ''' It does nothing before the grid is built or when no map row matches the ID.
    ''' </summary>
    Private Sub g1_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles g1.EnterCell

        If Not Initialized Then Exit Sub
        If m_EE Is Nothing Then Exit Sub

        If g1.Row < 0 Then Exit Sub
        Dim r As Integer = g1.Row
        Dim c As Integer = g1.Col

        Dim id As Long = CStr(g1.Item(r, 0))
        Dim dr As DataRow = m_EE.EEMap.GetRowForID(id)

        If dr Is Nothing Then Return

        Dim param As String, offset As String
        Dim defval As String = ""
        Dim psize As String
        Dim units As String
        Dim ext_min As String
        Dim ext_max As String
        Dim int_min As String
        Dim int_max As String

        Try

            param = CStr(dr("Parameter"))
            offset = CStr(dr("Offset_Dec"))


            ' Each optional column falls back to an empty string, so missing values appear as
            ' blanks in the help text rather than raising errors.
            If Not dr.IsNull("Parameter_Default") Then
                defval = CStr(dr("Parameter_Default"))
            Else
                defval = ""
            End If

            If Not dr.IsNull("Parameter_Size") Then
                psize = CStr(dr("Parameter_Size"))
            Else
                psize = ""
            End If

            If Not dr.IsNull("Units") Then
                units = CStr(dr("Units"))
            Else
                units = ""
            End If

            If Not dr.IsNull("External_Min_Value") Then
                ext_min = CStr(dr("External_Min_Value"))
            Else
                ext_min = ""
            End If


            If Not dr.IsNull("External_Max_Value") Then
                ext_max = CStr(dr("External_Max_Value"))
            Else
                ext_max = ""
            End If


            If Not dr.IsNull("Internal_Min_Value") Then
                int_min = CStr(dr("Internal_Min_Value"))
            Else
                int_min = ""
            End If

            If Not dr.IsNull("Internal_Max_Value") Then
                int_max = CStr(dr("Internal_Max_Value"))
            Else
                int_max = ""
            End If


            ' Size codes are turned into words, for example "W" becomes "Word". An unknown code is
            ' shown as it stands.
            Select Case psize
                Case "B"
                    psize = "Byte"
                Case "W"
                    psize = "Word"
                Case "L"
                    psize = "Long Word"
                Case "U"
                    psize = "Unknown (Byte)"
            End Select

            ' For example, with ranges 0 to 100 in rpm, the first line reads "External Min/Max
            ' Range: 0, 100 rpm".
            txtHelp.Text = "External Min/Max Range: " + ext_min + ", " + ext_max + " " + units + _
                              vbCrLf + "Internal Min/Max Range: " + int_min + ", " + int_max + _
                              vbCrLf + "Default Value: " + defval + " Size: " + psize + vbCrLf

        Catch ex As Exception
            ' Errors are rethrown wrapped with context instead of leaving the help text half
            ' updated.
            Throw New LabEditorException("Error Displaying extended attribute information about parameter.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Checks and stores the text typed into a value cell. Setting e.Cancel to True rejects the
    ''' entry and nothing is written. An accepted entry is written into the image at the row's
    ''' offset, the parameter is marked overridden, and the grid is refreshed so all three columns
    ''' show the new value.
    ''' </summary>
    Private Sub g1_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles g1.ValidateEdit

        Dim psize As MemoryChangeInfo.mem_type
        Dim strValue As String
        Dim intValue As Integer
        Dim offset As UInt16
        Dim imin As Integer, imax As Integer

        ' Header edits and edits to non-value columns pass through unchecked.
        If e.Row < 1 Then
            e.Cancel = False
            Exit Sub
        End If

        'Only edit certain columns
        If Not (e.Col = 3) And Not (e.Col = 4) And Not (e.Col = 5) Then
            e.Cancel = False
            Exit Sub
        End If

        strValue = g1.Editor.Text

        ' The map row and the parameter name are both found through the ID in column 0.
        Dim id As Long = CStr(g1.Item(e.Row, 0))
        Dim dr As DataRow = m_EE.EEMap.GetRowForID(id)

        Dim param As String = m_EE.EEMap.GetParameterForID(g1.Item(e.Row, 0))

        offset = CUShort(dr("Offset_Dec"))

        ' With no internal limits the allowed range is 0 to 65535 (a byte stays within 255), so
        ' a long word without Internal_Max_Value cannot be set above 65535 here.
        If Not dr.IsNull("Internal_Max_Value") Then
            imax = CInt(dr("Internal_Max_Value"))
        Else
            imax = 65535
        End If

        If Not dr.IsNull("Internal_Min_Value") Then
            imin = CInt(dr("Internal_Min_Value"))
        Else
            imin = 0
        End If

        If Not dr.IsNull("Parameter_Size") Then

            ' "B" and "U" map to Unk_Size, which the code below treats as one byte, while "W" and
            ' "L" map to 16-bit and 32-bit writes.
            Select Case DirectCast(dr("Parameter_Size"), String)
                Case "B"
                    psize = MemoryChangeInfo.mem_type.Unk_Size
                Case "W"
                    psize = MemoryChangeInfo.mem_type.Int16
                Case "L"
                    psize = MemoryChangeInfo.mem_type.Int32
                Case "U"
                    psize = MemoryChangeInfo.mem_type.Unk_Size
            End Select
        Else
            psize = MemoryChangeInfo.mem_type.Unk_Size
        End If

        ' Entry length is capped by size: 1 character for a byte, 2 for a word, 4 for a long word.
        ' Each character fills its own byte from the offset on, the first in the high byte as the
        ' hex column shows it. An empty entry stores Chr(0).
        Select Case CurrentMode
            ' Characters are written one per byte without a parse or range check. For example "AB"
            ' in a word stores the code for "A" at the offset and the code for "B" at the next
            ' byte.
            Case Mode.ascval
                Select Case psize
                    Case MemoryChangeInfo.mem_type.Unk_Size
                        If strValue.Length > 1 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case MemoryChangeInfo.mem_type.Int32
                        If strValue.Length > 4 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case MemoryChangeInfo.mem_type.Int16
                        If strValue.Length > 2 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case MemoryChangeInfo.mem_type.Int24
                        If strValue.Length > 1 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select
                If strValue.Length > 0 Then
                    For i As Integer = 0 To strValue.Length - 1
                        m_EE.AsciiValueAt(Convert.ToInt16(offset + i)) = strValue.Chars(i)
                    Next
                Else
                    m_EE.AsciiValueAt(Convert.ToInt16(offset)) = Chr(0)
                End If
                ' The flag is set before the refresh because PopulateEditorGrid retints column 1
                ' from it.
                m_EE.Override(param) = True
                g1.SetCellStyle(e.Row, 1, onstyle)
                PopulateEditorGrid()
            Case Mode.decval
                ' The decimal text must parse as an Integer, so "12.5" or "" is rejected.
                If Not Integer.TryParse(strValue, intValue) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' For example 300 in a byte parameter is rejected even with no Internal_Max_Value,
                ' because it exceeds Byte.MaxValue.
                If intValue > imax Or intValue < imin Or (psize = MemoryChangeInfo.mem_type.Unk_Size And intValue > Byte.MaxValue) Then
                    e.Cancel = True
                    Exit Sub
                End If

                Select Case psize
                    Case MemoryChangeInfo.mem_type.Unk_Size
                        m_EE.ByteValueAt(offset) = CByte(intValue)
                    Case MemoryChangeInfo.mem_type.Int32
                        m_EE.LongWordValueAt(offset) = CLng(intValue)
                    Case MemoryChangeInfo.mem_type.Int16
                        m_EE.WordValueAt(offset) = CInt(intValue)
                End Select
                m_EE.Override(param) = True
                g1.SetCellStyle(e.Row, 1, onstyle)
                g1.Editor.Text = strValue.ToUpper
                PopulateEditorGrid()

            Case Mode.hexval
                ' Hex parsing takes bare digits with no "0x" prefix. For example "1F4" becomes
                ' 500, while "FFFFFFFF" becomes -1 and then fails a minimum of 0.
                If Not Integer.TryParse(strValue, Globalization.NumberStyles.AllowHexSpecifier, Globalization.CultureInfo.InvariantCulture, intValue) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If intValue > imax Or intValue < imin Or (psize = MemoryChangeInfo.mem_type.Unk_Size And intValue > Byte.MaxValue) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The 32-bit branch widens the Integer to Long, so a long word takes at most
                ' Integer range here, further capped by imax.
                Select Case psize
                    Case MemoryChangeInfo.mem_type.Unk_Size
                        m_EE.ByteValueAt(offset) = CByte(intValue)
                    Case MemoryChangeInfo.mem_type.Int32
                        m_EE.LongWordValueAt(offset) = CLng(intValue)
                    Case MemoryChangeInfo.mem_type.Int16
                        m_EE.WordValueAt(offset) = CInt(intValue)
                End Select
                m_EE.Override(param) = True
                g1.SetCellStyle(e.Row, 1, onstyle)

                'Need to make text uppercase for looks
                g1.Editor.Text = strValue.ToUpper
                PopulateEditorGrid()
        End Select

    End Sub

    ''' <summary>
    ''' A right-click on a data cell outside the ID column selects that cell and opens the context
    ''' menu, with the override item ticked from the image's current flag for that parameter.
    ''' </summary>
    Private Sub g1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles g1.MouseDown

        Dim p As Point

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim r As Integer = g1.MouseRow
            Dim c As Integer = g1.MouseCol

            ' r > 0 skips the header row and c > 0 skips the ID column.
            If r > 0 AndAlso c > 0 Then

                g1.Row = r
                g1.Col = c

                Dim mid As String = m_EE.EEMap.GetParameterForID(g1.Item(r, 0))
                mnuOveridden.Checked = m_EE.Override(mid)

                p = New Point(e.X, e.Y)

                ContextMenu1.Show(g1, p)

            End If

        End If

    End Sub

    ''' <summary>
    ''' For each editable parameter, the default is taken from the column chosen by the selector's
    ''' text, and any missing or empty default counts as "0". Only parameters whose stored value
    ''' differs are written and marked overridden, so unchanged ones keep their current override
    ''' flag.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        'This button sets the default values for a particular setting that varies with the application.
        'It just applies the default logic, it does not change the default values stored in the database.

        Dim sHP As String = Me.cmbHP.SelectedItem.ToString()

        Dim oHP As String

        ' For example "1/4" reads Parameter_Default_1_4. "1" and any unlisted text both read
        ' Parameter_Default.
        Select Case sHP
            Case "1/4"
                oHP = "Parameter_Default_1_4"
            Case "1/2"
                oHP = "Parameter_Default_1_2"
            Case "1"
                oHP = "Parameter_Default"
            Case "1/3"
                oHP = "Parameter_Default_1_3"
            Case "3/4"
                oHP = "Parameter_Default_3_4"
            Case Else
                oHP = "Parameter_Default"
        End Select


        'get the default values from the table and place in memory then mark as overidden.

        Dim dt As DataTable = m_EE.EEMap.EETable

        Dim i As Integer
        Dim Row As DataRow

        Dim editable As Boolean

        For i = 0 To dt.Rows.Count - 1
            Row = dt.Rows(i)

            If Not Row.IsNull("Parameter") Then

                If Not Row.IsNull("GUI_Lab") Then
                    editable = Row("GUI_Lab") = "Y"
                Else
                    editable = False
                End If

                If editable = True Then

                    Dim param As String = CStr(Row("Parameter"))

                    Dim DL_Default As String

                    If Not Row.IsNull(oHP) Then
                        DL_Default = CStr(Row(oHP))
                    Else
                        DL_Default = ""
                    End If

                    If DL_Default = "" Then DL_Default = "0"


                    Select Case DirectCast(Row("Parameter_Size"), String)

                        Case "B"

                            ' Byte defaults are masked to the low 8 bits. For example "300"
                            ' becomes 300 And &HFF, which is 44, before it is compared and stored.
                            If m_EE.ByteValueAt(param) = (Short.Parse(DL_Default) And &HFF) Then
                                Continue For
                            Else
                                m_EE.ByteValueAt(param) = (Short.Parse(DL_Default) And &HFF)
                                m_EE.Override(param) = True
                            End If

                        Case "W"

                            ' Word defaults keep the low 16 bits. For example "70000" becomes
                            ' 4464.
                            If m_EE.WordValueAt(param) = (Integer.Parse(DL_Default) And &HFFFF) Then
                                Continue For
                            Else
                                m_EE.WordValueAt(param) = (Integer.Parse(DL_Default) And &HFFFF)
                                m_EE.Override(param) = True
                            End If

                        Case "L"

                            ' Long word defaults are stored unmasked, so the parsed value goes
                            ' straight to the image.
                            If m_EE.LongWordValueAt(param) = (Long.Parse(DL_Default)) Then
                                Continue For
                            Else
                                m_EE.LongWordValueAt(param) = (Long.Parse(DL_Default))
                                m_EE.Override(param) = True
                            End If

                        Case "U"
                            If m_EE.ByteValueAt(param) = (Integer.Parse(DL_Default) And &HFF) Then
                                Continue For
                            Else
                                m_EE.ByteValueAt(param) = (Integer.Parse(DL_Default) And &HFF)
                                m_EE.Override(param) = True
                            End If

                        ' An unlisted size code is handled as a byte, like "U", with the same
                        ' masking.
                        Case Else
                            If m_EE.ByteValueAt(param) <> (Integer.Parse(DL_Default) And &HFF) Then
                                m_EE.ByteValueAt(param) = (Integer.Parse(DL_Default) And &HFF)
                                m_EE.Override(param) = True
                            End If
                    End Select

                End If
            End If
        Next

        ' One refresh at the end redraws every changed value and override tint together.
        PopulateEditorGrid()

    End Sub

    ''' <summary>
    ''' Selects the first row from the top whose parameter name contains the search text, ignoring
    ''' case. Empty text matches the first row, and when nothing matches the selection stays where
    ''' it was.
    ''' </summary>
    Private Sub txtSearchBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchBox.TextChanged
        For i As Integer = 1 To Me.g1.Rows.Count - 1
            Dim sMid As Long = CStr(g1.Item(i, 0))
            Dim dr As DataRow = m_EE.EEMap.GetRowForID(sMid)
            Dim sParameter As String = dr("Parameter").ToString
            If sParameter.ToLower.Contains(Me.txtSearchBox.Text.ToLower) Then
                Me.g1.Row = i
                Exit For
            End If
        Next
    End Sub

End Class
