' A WinForms user control that shows the archive info of a UserMemory object in a C1FlexGrid and
' lets the user edit it. Each row holds a field name in column 0, its key in column 1 and its byte
' values from column 2 on, shown in hex, decimal or ASCII. Outside design time, construction
' builds a default UserMemory3P0, InitializeGrid adds the rows once, and RedrawGrid repaints every
' row when the memory object, the display mode or the loaded file changes. An edit must pass
' BeforeEdit, which blocks header cells and cells styled "Locked", and then ValidateEdit, which
' parses the text in the current mode and writes the number back into the archive info as a
' string.
Option Explicit On
Option Strict On

Public Class Ctl_Archive_Editor
    ''' <summary>
    ''' The memory object being shown; while it or its ArchiveInfo is Nothing, RedrawGrid returns
    ''' without touching the grid.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemory = Nothing
    ''' <summary>
    ''' Holds state indictor to know whether I need to initialize the datagrid.
    ''' </summary>
    ''' <remarks></remarks>
    Private GridInitialized As Boolean = False

    ''' <summary>
    ''' Shared by DisplayValue and ValidateEdit, so text is typed in the same base it is shown in.
    ''' </summary>
    Private CurrentMode As Mode = Mode.hexval
    ''' <summary>
    ''' Used as the last column index: value columns run from 2 to 17, which gives 16 value cells
    ''' per row.
    ''' </summary>
    Private Const NUMDATAROWS As Integer = 17
    Private Const NUMDATACOLS As Integer = 16

    ''' <summary>
    ''' Style named "Locked"; BeforeEdit looks for that name to refuse edits.
    ''' </summary>
    Private gstyle As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' The grid's own "Normal" style, so rows given it stay editable.
    ''' </summary>
    Private nstyle As C1.Win.C1FlexGrid.CellStyle
    Public Sub New()
        InitializeComponent()
        ErrorProvider1.ContainerControl = CType(Parent, ContainerControl)
        Initialize()
    End Sub
    ''' <summary>
    ''' Skipped at design time so the designer does not build data objects. InitializeGrid must run
    ''' before RedrawGrid so that the rows exist.
    ''' </summary>
    Private Sub Initialize()
        If System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
            m_EE = New ECM_Objects.UserMemory3P0("")   'default construct which will cause default data structure to be constucted.

            InitializeGrid()
            RedrawGrid()
        End If

    End Sub

    Public Enum Mode
        hexval = 0
        decval = 1
        ascval = 2
    End Enum
    ''' <summary>
    ''' Assigning Nothing stores it without a redraw, so the grid keeps showing the old data. A new
    ''' object is redrawn into the existing rows and never re-runs InitializeGrid.
    ''' </summary>
    Public Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory)
            m_EE = value
            If Not value Is Nothing Then
                RedrawGrid()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Redraws at once; the radio buttons set CurrentMode directly instead of going through this
    ''' property.
    ''' </summary>
    Public Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal value As Mode)
            CurrentMode = value
            RedrawGrid()
        End Set
    End Property

    ''' <summary>
    ''' Builds the grid structure once. It derives "Locked" from "Normal", sets widths of 75 for
    ''' column 0 and 50 for columns 1–17, and appends one row per field from index 1 up to
    ''' FieldCount - 1. Each row is seeded with name and key through a tab-separated AddItem string.
    ''' </summary>
    Private Sub InitializeGrid()
        'setup styles required for displaying read only and key items.
        gstyle = gEditor.Styles.Add("Locked", gEditor.Styles.Item("Normal"))
        gstyle.BackColor = Color.LightSteelBlue
        gstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        nstyle = gEditor.Styles.Item("Normal")
        nstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        With gEditor
            .Cols(0).Width = 75
            For COLCOUNTER As Int16 = 1 To NUMDATAROWS
                .Cols(COLCOUNTER).Width = 50
            Next COLCOUNTER
        End With

        For ROWCOUNTER As Int16 = 1 To CShort(m_EE.ArchiveInfo.FieldCount - 1)
            gEditor.AddItem(CStr(m_EE.ArchiveInfo.FieldName(ROWCOUNTER) & Chr(9) & m_EE.ArchiveInfo.FieldKey(ROWCOUNTER)))
            gEditor.Rows(ROWCOUNTER).Style = nstyle
        Next ROWCOUNTER
        ' Tells RedrawGrid that rows already exist, so later redraws only rewrite cell contents.
        GridInitialized = True
    End Sub
    ''' <summary>
    ''' Rewrites every data row from the archive info, mapping grid row r to field index r - 1.
    ''' Painting is suspended for the duration, and the selected row is restored afterward.
    ''' </summary>
    Private Sub RedrawGrid()
        Try
            If m_EE Is Nothing Then Exit Sub
            If m_EE.ArchiveInfo Is Nothing Then Exit Sub
            If Not GridInitialized Then
                InitializeGrid()
            End If


            Dim curr_Row As Int16 = CShort(gEditor.Row)
            gEditor.Redraw = False

            ' Keys of rows 1–64 that are not empty are parsed as numbers and shown in the current
            ' mode; other keys are shown as raw text.
            For ROWCOUNTER As Int16 = 1 To CShort(gEditor.Rows.Count - 1)
                'handy reminder may need to offset by -1 if info class starts numbering @ 1.
                '** Update Names on Grid
                gEditor(ROWCOUNTER, 0) = CStr(m_EE.ArchiveInfo.FieldName(CShort(ROWCOUNTER - 1)))
                '*** update keys.
                'deal with setting display mode on the fly for key.
                If ROWCOUNTER <= 64 And m_EE.ArchiveInfo.FieldKey(CShort(ROWCOUNTER - 1)) <> "" Then
                    gEditor(ROWCOUNTER, 1) = CStr(DisplayValue(CShort(m_EE.ArchiveInfo.FieldKey(CShort(ROWCOUNTER - 1)))))
                Else
                    'first 64 key are unsigned int 16.
                    gEditor(ROWCOUNTER, 1) = CStr(m_EE.ArchiveInfo.FieldKey(CShort(ROWCOUNTER - 1)))
                End If

                'update values
                For ColumnCounter As Int16 = 0 To CShort(m_EE.ArchiveInfo.Field(CShort(ROWCOUNTER - 1)).ValueCount - 1)
                    ' A stored value is a decimal string. For "65", hex mode shows "41", decimal
                    ' shows "065" and ASCII shows "A".
                    If m_EE.ArchiveInfo.FieldValue(CShort(ROWCOUNTER - 1), ColumnCounter) <> "" Then
                        gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(m_EE.ArchiveInfo.FieldValue(CShort(ROWCOUNTER - 1), ColumnCounter))))
                    Else
                        'set empty time/date values to current time
                        If m_EE.ArchiveInfo.FieldType(CShort(ROWCOUNTER - 1)) = ECM_Objects.ECM_Archive_Field.ArchiveFieldValueTypes.date Then
                            ' An empty date field is shown as "MM-DD-YYYY HH:MM" built from the
                            ' clock, one character per column, each shown as its character code.
                            ' For month 7, column 0 takes '0' from "07", code 48, which hex mode
                            ' shows as "30". These cells are only displayed here, not written to
                            ' the archive info.
                            Select Case ColumnCounter
                                Case 0
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Month, "00").Substring(0, 1)))))
                                Case 1
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Month, "00").Substring(1, 1)))))
                                Case 2
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc("-"c))))
                                Case 3
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Day, "00").Substring(0, 1)))))
                                Case 4
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Day, "00").Substring(1, 1)))))
                                Case 5
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc("-"c))))
                                Case 6
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Now.Year.ToString.Substring(0, 1)))))
                                Case 7
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Now.Year.ToString.Substring(1, 1)))))
                                Case 8
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Now.Year.ToString.Substring(2, 1)))))
                                Case 9
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Now.Year.ToString.Substring(3, 1)))))
                                Case 10
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(" "c))))
                                Case 11
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Hour, "00").Substring(0, 1)))))
                                Case 12
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Hour, "00").Substring(1, 1)))))
                                Case 13
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(":"c))))
                                Case 14
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Minute, "00").Substring(0, 1)))))
                                Case 15
                                    gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(Format(Now.Minute, "00").Substring(1, 1)))))
                            End Select
                        ElseIf m_EE.ArchiveInfo.FieldType(CShort(ROWCOUNTER - 1)) = ECM_Objects.ECM_Archive_Field.ArchiveFieldValueTypes.SerialNumber Then
                            ' Base-36 serial characters fill columns only up to the serial's
                            ' length; any further columns are left as they were.
                            If (ColumnCounter < m_EE.SerialNumberAsBase36.Length) Then
                                gEditor(ROWCOUNTER, ColumnCounter + 2) = CStr(DisplayValue(CShort(Asc(m_EE.SerialNumberAsBase36.Substring(ColumnCounter, 1)))))
                            End If
                        Else
                            ' Any other empty value is written as the empty string it is.
                            gEditor(ROWCOUNTER, ColumnCounter + 2) = m_EE.ArchiveInfo.FieldValue(CShort(ROWCOUNTER - 1), ColumnCounter)
                        End If
                    End If
                Next ColumnCounter
                'turn on edit for empty fields and turn off for locked fields. 
                If (m_EE.ArchiveInfo.FieldType(CShort(ROWCOUNTER - 1)) = ECM_Objects.ECM_Archive_Field.ArchiveFieldValueTypes.date Or m_EE.ArchiveInfo.FieldType(CShort(ROWCOUNTER - 1)) = ECM_Objects.ECM_Archive_Field.ArchiveFieldValueTypes.SerialNumber) Then
                    ' Date and serial number rows get the locked style on all value columns; every
                    ' other row is reset to editable.
                    ConfigureEditMode(False, ROWCOUNTER)
                Else
                    ConfigureEditMode(True, ROWCOUNTER)
                End If

                'enter grid element lock flag for the key if is not the first 64 a keys.
                If ROWCOUNTER > 64 Then
                    ' Keys past row 64 are locked, matching the raw-text display above.
                    gEditor.SetCellStyle(ROWCOUNTER, 1, gstyle)
                End If
            Next ROWCOUNTER
            gEditor.Row = curr_Row
            gEditor.Redraw = True
        Catch ex As Exception
            gEditor.Redraw = True
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a style to value columns 2–17 of one row. Edit permission comes only from BeforeEdit
    ''' reading the style name, so giving a row gstyle is what locks it.
    ''' </summary>
    Private Sub ConfigureEditMode(ByVal AllowEdit As Boolean, ByVal RowCounter As Int16)
        If AllowEdit Then
            For COLL_COUNTER As Int16 = 2 To NUMDATAROWS
                gEditor.SetCellStyle(RowCounter, COLL_COUNTER, nstyle)
            Next COLL_COUNTER
        Else
            For COLL_COUNTER As Int16 = 2 To NUMDATAROWS
                gEditor.SetCellStyle(RowCounter, COLL_COUNTER, gstyle)
            Next COLL_COUNTER
        End If
    End Sub

    ''' <summary>
    ''' Formats one byte-sized number for the current mode. ASCII replaces values below 0x20 or
    ''' above 0x7F with '.'. Decimal pads to three digits, so 7 gives "007". Hex pads to two digits,
    ''' so 10 gives "0A". Convert.ToByte throws for values outside 0–255, such as 300.
    ''' </summary>
    Private Function DisplayValue(ByVal Value As Int16) As String
        Dim retval As String = Nothing

        Select Case CurrentMode
            Case Mode.ascval
                If Value < &H20 Or Value > &H7F Then
                    Value = &H2E
                End If
                retval = Chr(Value)
            Case Mode.decval
                retval = Format(Convert.ToString(Value), "").PadLeft(3, "0"c)
            Case Mode.hexval
                retval = Format(Convert.ToByte(Value), "X").PadLeft(2, "0"c)
        End Select
        Return retval
    End Function

    ''' <summary>
    ''' Puts the control in view-only mode by disabling the buttons, the mode group and grid
    ''' editing.
    ''' </summary>
    Public Sub DisableInteraction()
        btnExport.Enabled = False
        btnImport.Enabled = False
        gEditor.AllowEditing = False
        GroupBox1.Enabled = False
        pnlButtons.Enabled = False
    End Sub
    ''' <summary>
    ''' Shared by all three mode buttons. The tag text "0", "1" or "2" picks hex, decimal or ASCII;
    ''' the Checked state is not read. A button with no tag changes nothing.
    ''' </summary>
    Private Sub rbDisplayMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbAscii.CheckedChanged, rbDecimal.CheckedChanged, rbHex.CheckedChanged
        If Not sender Is Nothing Then
            Dim temp As RadioButton = CType(sender, RadioButton)
            If Not temp.Tag Is Nothing Then
                Select Case temp.Tag.ToString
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

    ''' <summary>
    ''' Row 0 and column 0 are header cells and are never editable. Any other cell is editable
    ''' unless its style is named "Locked"; a cell with no style of its own stays editable.
    ''' </summary>
    Private Sub gEditor_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles gEditor.BeforeEdit
        If (e.Col <= 0 Or e.Row <= 0) Then
            e.Cancel = True
        Else
            If Not IsNothing(gEditor.GetCellRange(e.Row, e.Col).Style) Then
                If gEditor.GetCellRange(e.Row, e.Col).Style.Name = "Locked" Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed text in the current mode, then stores it as a decimal string, so hex "1A"
    ''' is stored as "26". A cell in column 1 updates the key of field e.Row - 1; any other column
    ''' updates value index e.Col - 2. A failed check sets the error icon and cancels the edit. An
    ''' exception while storing is only reported and does not cancel the edit.
    ''' </summary>
    Private Sub gEditor_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles gEditor.ValidateEdit
        Dim TempEntry As String = gEditor.Editor.Text
        Dim col_counter As Short = CShort(e.Col)
        Dim row_counter As Short = CShort(e.Row - 1)
        ' Clears any earlier error so only the current entry's problem is shown.
        ErrorProvider1.SetError(gEditor, "")
        Try

            Dim TempVal As Short
            Select Case CurrentMode
                Case Mode.ascval


                    'Value Checks
                    If TempEntry.Length <> 1 Then
                        ErrorProvider1.SetError(gEditor, "Must be single ASCII character")
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' Only printable characters 32–126 are accepted, which is narrower than the
                    ' range DisplayValue shows as text.
                    If TempEntry(0) < Chr(32) Or TempEntry(0) > Chr(126) Then
                        ErrorProvider1.SetError(gEditor, "Must be readable ASCII character")
                        e.Cancel = True
                        Exit Sub
                    End If
                    TempVal = Convert.ToInt16(TempEntry.Chars(0))
                Case Mode.decval
                    'Character Count Check
                    If TempEntry.Length > 3 Or TempEntry.Length < 1 Then
                        ErrorProvider1.SetError(gEditor, "Must be 1 to 3 characters long.")
                        e.Cancel = True
                        Exit Sub
                    End If

                    'valid char check.
                    For Count As Int16 = 0 To CShort(TempEntry.Length - 1)
                        If Not Char.IsDigit(TempEntry(Count)) Then
                            ErrorProvider1.SetError(gEditor, "Must be all digits.")
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next
                    ' Up to three digits can reach 999, so values above 255 are rejected here;
                    ' "042" is stored as 42.
                    TempVal = CShort(TempEntry)
                    If TempVal > 255 Then
                        ErrorProvider1.SetError(gEditor, "Must be a value from 0 to 255.")
                        e.Cancel = True
                        Exit Sub
                    End If


                Case Mode.hexval
                    'Character Count Check
                    If TempEntry.Length > 2 Or TempEntry.Length < 1 Then
                        ErrorProvider1.SetError(gEditor, "Must be 1 to 2 characters long.")
                        e.Cancel = True
                        Exit Sub
                    End If
                    Dim TempByte As Byte = Nothing
                    Try
                        ' AllowHexSpecifier takes the digits without a "0x" prefix and in either
                        ' case, so "ff" gives 255.
                        TempByte = Byte.Parse(TempEntry, Globalization.NumberStyles.AllowHexSpecifier)
                    Catch ex As System.Exception
                        ErrorProvider1.SetError(gEditor, "Must be a HexAscii value from 0 to FF")
                        e.Cancel = True
                        Exit Sub
                    End Try
                    TempVal = CShort(TempByte)
            End Select

            'If is key
            If col_counter = 1 Then
                m_EE.ArchiveInfoFieldKey(CShort(row_counter)) = CStr(TempVal)
            Else
                m_EE.ArchiveInfoFieldValue(CShort(row_counter), CShort(col_counter - 2)) = CStr(TempVal)
            End If

        Catch ex As Exception
            MessageBox.Show("Error validating data entry" & ControlChars.NewLine & ex.ToString, "ECM Archive Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub gEditor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles gEditor.Validated
        ' Clears the error icon once focus leaves the grid.
        ErrorProvider1.SetError(gEditor, String.Empty)
    End Sub

    ''' <summary>
    ''' Loads a file into the current archive info and redraws it into the existing rows; the row
    ''' count set at initialization is not rebuilt. The cursor is reset on both success and failure.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Try
            With OpenFileDialog1
                .DefaultExt = ECM_Objects.ECM_Archive_Info.ArchiveDataFileType
                .Filter = "ECM Archive Data File|*" & ECM_Objects.ECM_Archive_Info.ArchiveDataFileType
                .Title = "Open ECM Archive Data File"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cursor = Cursors.WaitCursor
                    m_EE.ArchiveInfo.LoadData(.FileName)
                    RedrawGrid()
                    Cursor = Cursors.Default
                    MessageBox.Show("Load Complete!", "ECM Archive Data File Load", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show("Problems loading file." & ControlChars.NewLine & ex.ToString, "ECM Archive Data File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current archive info to the chosen file; the grid is not redrawn because nothing
    ''' in it changes.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Try
            With SaveFileDialog1
                .DefaultExt = ECM_Objects.ECM_Archive_Info.ArchiveDataFileType
                .Filter = "ECM Archive Data File|*" & ECM_Objects.ECM_Archive_Info.ArchiveDataFileType
                .Title = "Save ECM Archive Data File"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cursor = Cursors.WaitCursor
                    m_EE.ArchiveInfo.SaveData(.FileName)
                    Cursor = Cursors.Default
                    MessageBox.Show("Save Complete!", "ECM Archive Data File Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show("Problems saving file." & ControlChars.NewLine & ex.ToString, "ECM Archive Data File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
