' A Windows Forms user control that shows the bytes of a UserMemory in a C1FlexGrid, sixteen bytes
' per row, with the row's start address in column 0 and values shown as hex, decimal or ASCII.
' Setting EE or DisplayMode, changing the radio buttons, or loading a hex file all lead to
' RedrawGrid, which sizes the rows from UserMemoryBytesToReadWrite and paints cells in cStyle when
' their mapped parameter is overridden. Edits pass through BeforeEdit and then ValidateEdit, which
' parses the text according to CurrentMode, writes the byte and marks the parameter overridden. A
' right-click menu toggles a parameter's override flag, and failures are rethrown as
' MemoryEditorException.
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Objects

Public Class MemoryEditor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Copy of the Normal style with a cyan background, created in InitGrid; it marks cells whose
    ''' parameter has its Override flag set.
    ''' </summary>
    Private cStyle As C1.Win.C1FlexGrid.CellStyle

    ''' <summary>
    ''' The numeric values match the radio button Tag strings "0", "1" and "2" read in
    ''' rbDisplayMode_CheckedChanged.
    ''' </summary>
    Public Enum Mode As Integer
        hexval = 0
        decval = 1
        ascval = 2
    End Enum

    ''' <summary>
    ''' Memory being displayed; it stays Nothing until EE is assigned, and RedrawGrid does nothing
    ''' while it is Nothing.
    ''' </summary>
    Private WithEvents m_EE As UserMemory
    ''' <summary>
    ''' Shared by RedrawGrid and g1_ValidateEdit, so typed text is parsed in the same base that is
    ''' shown.
    ''' </summary>
    Private CurrentMode As Mode = Mode.hexval
    Private Const NUMDATAROWS As Integer = 17
    ''' <summary>
    ''' Bytes per grid row; a cell's offset is (row - 1) * 16 + (col - 1), so row 3, column 5 is
    ''' offset 36.
    ''' </summary>
    Private Const NUMDATACOLS As Integer = 16

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ErrorProvider1.ContainerControl = Me.Parent
        ' Must run before any redraw, because RedrawGrid applies cStyle.
        InitGrid()
    End Sub

#Region " Properties "

    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            'Check for Null display
            If value Is Nothing Then
                ' A Nothing assignment is ignored, so the previous memory stays displayed.
                Return
            Else
                m_EE = value
                RedrawGrid()
            End If
        End Set
    End Property

    Public Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal value As Mode)
            CurrentMode = value
            ' Redraws even when the mode is unchanged.
            RedrawGrid()
        End Set
    End Property

    Public ReadOnly Property GridRowCount() As Integer
        Get
            ' With no memory, only the header row remains.
            If EE Is Nothing Then Return 1
            ' One header row plus enough 16-byte rows to cover the byte count; 100 bytes gives
            ' Ceiling(6.25) = 7, plus 1, for 8 rows, and the last row shows offsets 96 to 111.
            Return CInt(Math.Ceiling(EE.UserMemoryBytesToReadWrite / 16.0F) + 1)
        End Get
    End Property

#End Region

#Region " Init/Redraw Function "
    Private Sub InitGrid()
        With g1
            ' Column 0 holds the address and is wider; columns 1 to 16 hold one byte each.
            .Cols(0).Width = 60
            For Index As Int16 = 1 To 16
                .Cols(Index).Width = 35
            Next
            ' Based on Normal, so the override style differs only in its background.
            cStyle = g1.Styles.Add("Override", g1.Styles("Normal"))
            cStyle.BackColor = Color.Cyan
            cStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            g1.Styles("Normal").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        End With
    End Sub

    'Refreshes the flexgrid to the EE values
    Private Sub RedrawGrid()
        Dim RowIndex As Int16
        Dim dataOffset As UShort
        Dim cIndex As UShort
        Dim tmpByte As Byte

        ' Starts from the header row height and accumulates each data row's height, so the grid is
        ' resized at the end to show every row without scrolling.
        Dim oRowHeight As Integer = g1.Rows(0).HeightDisplay()

        If m_EE Is Nothing = False Then

            Try
                txtFirmware.Text = m_EE.Firmware
                ' Rows are added or removed here so the row count matches the current memory.
                If GridRowCount > g1.Rows.Count Then
                    g1.Rows.Add(GridRowCount - g1.Rows.Count)
                ElseIf GridRowCount < g1.Rows.Count Then
                    g1.Rows.Count = GridRowCount
                End If


                'Populate grid
                For RowIndex = 1 To GridRowCount - 1
                    ' Start offset of this row; row 2 starts at 16.
                    dataOffset = (RowIndex - 1) * NUMDATACOLS

                    oRowHeight += g1.Rows(RowIndex).HeightDisplay
                    Dim tmpParam As String
                    Select Case Me.CurrentMode
                        Case Mode.ascval
                            ' Hex address padded to four digits; offset 160 becomes "A0" and then
                            ' "00A0".
                            g1(RowIndex, 0) = Format(dataOffset, "X").PadLeft(4, "0")
                            For cIndex = 0 To 15
                                ' Nothing means the offset belongs to no parameter, and such a
                                ' cell is never highlighted.
                                tmpParam = m_EE.EEMap.GetParameterForOffset(cIndex + dataOffset)
                                Dim bOverride As Boolean
                                If tmpParam Is Nothing Then
                                    bOverride = False
                                Else
                                    bOverride = m_EE.Override(tmpParam)
                                End If
                                tmpByte = m_EE.ByteValueAt(cIndex + dataOffset)
                                ' Bytes outside 0x20 to 0x7F are shown as a period (0x2E).
                                If tmpByte < &H20 Or tmpByte > &H7F Then
                                    tmpByte = &H2E
                                End If
                                g1(RowIndex, cIndex + 1) = Chr(tmpByte)
                                If bOverride Then
                                    g1.SetCellStyle(RowIndex, cIndex + 1, cStyle)
                                Else
                                    ' The style is reset explicitly because cells are reused
                                    ' across redraws, and a cell highlighted earlier would
                                    ' otherwise stay cyan.
                                    g1.SetCellStyle(RowIndex, cIndex + 1, g1.Styles("Normal"))
                                End If
                            Next
                        Case Mode.decval
                            ' Decimal address padded to four digits; offset 160 becomes "0160".
                            g1(RowIndex, 0) = Format(dataOffset, "0000")
                            For cIndex = 0 To 15
                                tmpParam = m_EE.EEMap.GetParameterForOffset(cIndex + dataOffset)
                                Dim bOverride As Boolean
                                If tmpParam Is Nothing Then
                                    bOverride = False
                                Else
                                    bOverride = m_EE.Override(tmpParam)
                                End If
                                tmpByte = m_EE.ByteValueAt(cIndex + dataOffset)
                                ' Three-digit decimal; 7 becomes "007".
                                g1(RowIndex, cIndex + 1) = Format(tmpByte, "000")
                                If bOverride Then
                                    g1.SetCellStyle(RowIndex, cIndex + 1, cStyle)
                                Else
                                    g1.SetCellStyle(RowIndex, cIndex + 1, g1.Styles("Normal"))
                                End If
                            Next
                        Case Mode.hexval
                            g1(RowIndex, 0) = Format(dataOffset, "X").PadLeft(4, "0")
                            For cIndex = 0 To 15
                                tmpParam = m_EE.EEMap.GetParameterForOffset(cIndex + dataOffset)
                                Dim bOverride As Boolean
                                If tmpParam Is Nothing Then
                                    bOverride = False
                                Else
                                    bOverride = m_EE.Override(tmpParam)
                                End If
                                tmpByte = m_EE.ByteValueAt(cIndex + dataOffset)
                                ' Two-digit hex; 10 becomes "A" and then "0A".
                                g1(RowIndex, cIndex + 1) = Format(tmpByte, "X").PadLeft(2, "0")
                                If bOverride Then
                                    g1.SetCellStyle(RowIndex, cIndex + 1, cStyle)
                                Else
                                    g1.SetCellStyle(RowIndex, cIndex + 1, g1.Styles("Normal"))
                                End If
                            Next
                    End Select
                Next
                ' The extra 5 pixels are a margin below the last row.
                g1.Height = oRowHeight + 5

            Catch ex As Exception
                ' Any failure while drawing is wrapped, with the original exception kept as the
                ' inner exception.
                Throw New MemoryEditorException("Error redrawing the Grid in Byte Editor", ex)
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Puts the control into view-only mode: no loading, saving or cell editing, and the firmware
    ''' group and Panel1 are disabled.
    ''' </summary>
    Public Sub DisableInteraction()
        btnLoad.Enabled = False
        btnSave.Enabled = False
        g1.AllowEditing = False
        grpFirmware.Enabled = False
        Panel1.Enabled = False
    End Sub

#Region " Menu Events "
    'When Display Mode radio buttons change
    Private Sub rbDisplayMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHex.CheckedChanged, rbDecimal.CheckedChanged, rbAscii.CheckedChanged
        If sender IsNot Nothing Then
            Dim tmpradio As RadioButton
            tmpradio = CType(sender, RadioButton)
            ' Tags other than "0", "1" or "2" leave the mode unchanged, but the grid is still
            ' redrawn.
            If tmpradio.Tag IsNot Nothing Then
                Select Case tmpradio.Tag.ToString
                    Case "0"
                        CurrentMode = Mode.hexval
                    Case "1"
                        CurrentMode = Mode.decval
                    Case "2"
                        CurrentMode = Mode.ascval
                End Select
                RedrawGrid()
            End If
        End If
    End Sub

#End Region

#Region " Grid Events "
    'Validate Input that the person put in.
    Private Sub g1_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles g1.BeforeEdit
        ' Cancels edits to the address column and the header row, so only byte cells can be
        ' edited.
        If e.Col <= 0 Or e.Row <= 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub g1_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles g1.ValidateEdit
        ' Clears any error left by an earlier rejected edit before checking this one.
        ErrorProvider1.SetError(g1, "")
        If e.Col <= 0 Or e.Row <= 0 Then
            'No Big Deal as before edit handles it (mostly)
        Else
            'We have something we probaly have to verify
            Try
                ' Same row/column to offset mapping as RedrawGrid; row 2, column 1 is offset 16.
                Dim tmpoffset As UShort = (e.Row - 1) * NUMDATACOLS + (e.Col - 1)
                ' Reads the editor text that has not yet been committed; setting e.Cancel keeps
                ' the editor open and leaves the cell and memory unchanged.
                Dim inputstring As String = g1.Editor.Text
                Dim tmpByte As Byte
                Select Case CurrentMode
                    Case Mode.ascval
                        ' Exactly one character is accepted.
                        If inputstring.Length > 1 Or inputstring.Length < 1 Then
                            ErrorProvider1.SetError(Me.g1, "Must be single ASCII character")
                            e.Cancel = True
                            Return
                        End If
                        ' Accepts space through tilde, which is narrower than the range the
                        ' display shows as-is.
                        If inputstring(0) < CType(" ", Char) Or inputstring(0) > CType("~", Char) Then
                            ErrorProvider1.SetError(Me.g1, "Must be readable ASCII character")
                            e.Cancel = True
                            Return
                        End If
                        m_EE.AsciiValueAt(Convert.ToInt16(tmpoffset)) = inputstring(0)
                        Dim bOverride As Boolean
                        Dim tmpParam As String
                        tmpParam = m_EE.EEMap.GetParameterForOffset(tmpoffset)
                        ' Editing a byte that belongs to a parameter marks that parameter
                        ' overridden and highlights the cell; bytes outside any parameter change
                        ' without a highlight.
                        If tmpParam IsNot Nothing Then
                            bOverride = True
                            m_EE.Override(tmpParam) = bOverride
                            If bOverride Then
                                g1.SetCellStyle(e.Row, e.Col, cStyle)
                            Else
                                g1.SetCellStyle(e.Row, e.Col, g1.Styles("Normal"))
                            End If
                        End If
                    Case Mode.decval
                        ' Length and digit checks run first; "999" passes both, but Byte.Parse
                        ' then overflows and the value is rejected in the Catch below.
                        If inputstring.Length > 3 Or inputstring.Length < 1 Then
                            ErrorProvider1.SetError(Me.g1, "Must be 1 to 3 characters long.")
                            e.Cancel = True
                            Return
                        End If
                        For Index As Int16 = 0 To inputstring.Length - 1
                            If Char.IsDigit(inputstring(Index)) = False Then
                                ErrorProvider1.SetError(Me.g1, "Must be all digits.")
                                e.Cancel = True
                                Return
                            End If
                        Next
                        Try
                            tmpByte = Byte.Parse(inputstring)
                        Catch ex As Exception
                            ErrorProvider1.SetError(Me.g1, "Must be an integer from 0 to 255")
                            e.Cancel = True
                            Return
                        End Try
                        m_EE.ByteValueAt(tmpoffset) = tmpByte
                        Dim bOverride As Boolean
                        Dim tmpParam As String
                        tmpParam = m_EE.EEMap.GetParameterForOffset(tmpoffset)
                        If tmpParam IsNot Nothing Then
                            bOverride = True
                            m_EE.Override(tmpParam) = bOverride
                            If bOverride Then
                                g1.SetCellStyle(e.Row, e.Col, cStyle)
                            Else
                                g1.SetCellStyle(e.Row, e.Col, g1.Styles("Normal"))
                            End If
                        End If
                    Case Mode.hexval
                        If inputstring.Length > 2 Or inputstring.Length < 1 Then
                            ErrorProvider1.SetError(Me.g1, "Must be 1 to 2 characters long.")
                            e.Cancel = True
                            Return
                        End If
                        Try
                            ' AllowHexSpecifier takes bare hex digits in either case, so "ff"
                            ' gives 255, while a "0x" prefix fails to parse.
                            tmpByte = Byte.Parse(inputstring, System.Globalization.NumberStyles.AllowHexSpecifier)
                        Catch ex As Exception
                            ErrorProvider1.SetError(Me.g1, "Must be a HexAscii value from 0 to FF")
                            e.Cancel = True
                            Return
                        End Try
                        m_EE.ByteValueAt(tmpoffset) = tmpByte
                        Dim bOverride As Boolean
                        Dim tmpParam As String
                        tmpParam = m_EE.EEMap.GetParameterForOffset(tmpoffset)
                        If tmpParam IsNot Nothing Then
                            bOverride = True
                            m_EE.Override(tmpParam) = bOverride
                            If bOverride Then
                                g1.SetCellStyle(e.Row, e.Col, cStyle)
                            Else
                                g1.SetCellStyle(e.Row, e.Col, g1.Styles("Normal"))
                            End If
                        End If
                End Select
            Catch ex As Exception
                ' Unexpected failures during validation, such as a null EE, are wrapped rather
                ' than shown through the ErrorProvider.
                Throw New MemoryEditorException(
                    "Error while validating Edits", ex)
            End Try
        End If
    End Sub

    Private Sub g1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles g1.Validated
        ' Clears the error icon once the grid has passed validation.
        ErrorProvider1.SetError(g1, String.Empty)
    End Sub

#End Region

#Region " Context Menu Items "
    Private Sub g1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles g1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim testrow As Integer = g1.MouseRow
            Dim testcol As Integer = g1.MouseCol
            ' Right-clicks on the header row or address column are ignored.
            If testrow > 0 And testcol > 0 Then
                ' Moves the current cell to the clicked cell, because mnuOverriden_Click finds its
                ' target from g1.Row and g1.Col.
                g1.Row = testrow
                g1.Col = testcol
                Dim tmpoffset As Int16 = (testrow - 1) * NUMDATACOLS + (testcol - 1)
                Dim tmpParam As String
                tmpParam = m_EE.EEMap.GetParameterForOffset(tmpoffset)
                ' The menu appears only for bytes that belong to a parameter, with the check mark
                ' showing that parameter's current Override flag.
                If tmpParam IsNot Nothing Then
                    mnuOverriden.Checked = EE.Override(tmpParam)
                    ContextMenu1.Show(g1, New Point(e.X, e.Y))
                End If
            End If
        End If
    End Sub

    'Toggle Override Flag
    Private Sub mnuOverriden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverriden.Click
        ' The menu item's check mark is not toggled automatically, so the new value is the inverse
        ' of what g1_MouseDown loaded.
        Dim newvald As Boolean = Not mnuOverriden.Checked
        ' Uses the cell selected in g1_MouseDown; if the current cell changed in between, a
        ' different offset is used.
        Dim tmpoffset As Int16 = (g1.Row - 1) * NUMDATACOLS + (g1.Col - 1)
        Dim tmpParam As String
        tmpParam = m_EE.EEMap.GetParameterForOffset(tmpoffset)
        If tmpParam IsNot Nothing Then
            ' Only the clicked cell is restyled here; any other cells mapped to the same parameter
            ' change appearance only on the next redraw.
            EE.Override(tmpParam) = newvald
            If newvald Then
                g1.SetCellStyle(g1.Row, g1.Col, cStyle)
            Else
                g1.SetCellStyle(g1.Row, g1.Col, g1.Styles("Normal"))
            End If
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            Dim tmpDialog As OpenFileDialog = Me.OpenFileDialog1
            If tmpDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                ' Loading replaces the memory contents, so the grid is redrawn afterwards; saving
                ' leaves the data unchanged and does not redraw.
                EE.LoadFromMotorolaHexFile(tmpDialog.FileName)
                RedrawGrid()
                Me.Cursor = Cursors.Default
                MessageBox.Show("Load Complete!", "Hex File Load", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            tmpDialog = Nothing
        Catch ex As Exception
            ' Restores the cursor before rethrowing, so a failed load does not leave the wait
            ' cursor showing.
            Me.Cursor = Cursors.Default
            Throw New MemoryEditorException("Error Loading Motorola Hex File", ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim tmpDialog As SaveFileDialog = Me.SaveFileDialog1
            If tmpDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                EE.SaveToMotorolaHexFile(tmpDialog.FileName)
                Me.Cursor = Cursors.Default
                MessageBox.Show("Save Complete!", "Hex File Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            tmpDialog = Nothing
        Catch ex As Exception
            ' Restores the cursor before the save error is wrapped and rethrown.
            Me.Cursor = Cursors.Default
            Throw New MemoryEditorException("Error Saving Motorola Hex File", ex)
        End Try
    End Sub
#End Region

End Class
