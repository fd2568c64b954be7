' Shows the bytes of a UserMemory in a grid: one offset column plus 16 byte columns, in hex,
' decimal or ASCII. Setting EE or DisplayMode, changing a radio button, or toggling an override
' rebuilds the grid through RedrawGrid. RedrawGrid installs a new ColoredCellFactory, whose
' RightClick event calls RightClick to attach a shared context menu with one Override item.
' Checking that item writes the override for the row's parameter back to the memory and redraws.
' The Load and Save buttons read and write the whole memory as a Motorola hex file through
' UserMemory.
Imports System.Windows.Input
Imports C1.WPF.FlexGrid
Imports C1.WPF
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Linq
Imports System.Windows
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib


Public Class Memory_Editor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Picks how RedrawGrid formats each byte cell and the offset column.
    ''' </summary>
    Public Enum Mode
        hexval
        decval
        ascval
    End Enum

    ''' <summary>
    ''' Memory being shown; it stays Nothing until EE is set, and RedrawGrid does nothing while it
    ''' is Nothing.
    ''' </summary>
    Private WithEvents m_EE As UserMemory
    Private CurrentMode As Mode = Mode.hexval

    Const NUMDATAROWS As Integer = 17

    ''' <summary>
    ''' Bytes per grid row. It is also the number of byte columns after the offset column, and the
    ''' step between row offsets.
    ''' </summary>
    Const NUMDATACOLS As Integer = 16

    ''' <summary>
    ''' InitGrid must follow InitializeComponent because it needs g1. The menu item is added once
    ''' here and is reused for every right click.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitGrid()
        MenuItem1.Header = "Override"
        MenuItem1.IsCheckable = True
        ContextMenu1.Items.Add(MenuItem1)
    End Sub

    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            ' Nothing is ignored, so once memory is set it cannot be cleared. The redraw waits
            ' until the grid exists.
            If value IsNot Nothing Then
                m_EE = value
                If g1 IsNot Nothing Then RedrawGrid()
            End If
        End Set
    End Property

    Public Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal value As Mode)
            ' This does not update the radio buttons, so they can disagree with the mode set here.
            CurrentMode = value
            RedrawGrid()
        End Set
    End Property

    ''' <summary>
    ''' The grid needs one row per 16 bytes, rounded up. For example, 100 bytes gives
    ''' Ceiling(6.25) = 7 rows, and with no memory set the grid has a single row.
    ''' </summary>
    Public ReadOnly Property GridRowCount() As Integer
        Get
            If EE Is Nothing Then
                Return 1
            Else
                'data rows of 16 bytes
                Return (Math.Ceiling(EE.UserMemoryBytesToReadWrite / CSng(NUMDATACOLS)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indexes columns 0 to 16, so the grid must already have at least 17 columns. Every column
    ''' holds strings because RedrawGrid writes formatted text, not numbers.
    ''' </summary>
    Private Sub InitGrid()
        With g1
            .columns(0).Width = New GridLength(60)
            .columns(0).DataType = GetType(String)
            For col As Short = 1 To NUMDATACOLS
                .columns(col).Width = New GridLength(35)
                .columns(col).DataType = GetType(String)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Resizes the grid to GridRowCount rows and fills each cell for the current mode. It then
    ''' swaps in a fresh cell factory and repaints. Errors are shown in a message box, not thrown.
    ''' </summary>
    Private Sub RedrawGrid()
        Dim ByteCount As UInt16 'holds the count of the total bytes displayed
        Dim RowCount As Int16
        Dim CellByteCount As Byte
        Dim WasOverride As Boolean
        Dim ScrollPos As Integer

        'save current scroll pos
        If g1.Rows.Count > 0 Then
            ScrollPos = g1.Rows(0).Height
        Else
            ScrollPos = 24
        End If

        If m_EE IsNot Nothing Then
            Try
                txtFirmware.Text = m_EE.Firmware

                'force the right amt of rows
                Do While (GridRowCount > g1.Rows.Count)
                    g1.Rows.Add(New C1.WPF.FlexGrid.Row)
                Loop
                Do While (GridRowCount < g1.Rows.Count)
                    g1.Rows.RemoveAt(g1.Rows.Count - 1)
                Loop

                'Parse the data from the array and stuff the Grid's cells
                For RowCount = 0 To GridRowCount - 1

                    ' Offset of the row's first byte. Row 3 gives 48, which appears as "0030" in
                    ' hex and ASCII modes and as "0048" in decimal mode.
                    ByteCount = RowCount * CUInt(NUMDATACOLS)
                    ScrollPos += g1.Rows(RowCount).Height

                    Select Case CurrentMode
                        Case Mode.ascval
                            g1(RowCount, 0) = Format(ByteCount, "X").PadLeft(4, "0"c)
                            For CellIndex As UShort = 0 To 15
                                ' The last row stops at the end of memory.
                                If CellIndex + ByteCount >= m_EE.UserMemoryBytesToReadWrite Then Exit For
                                Dim ParameterName As String = m_EE.EEMap.GetParameterForOffset(CShort(CellIndex + ByteCount))
                                If ParameterName Is Nothing Then
                                    WasOverride = False
                                Else
                                    WasOverride = m_EE.Override(ParameterName)
                                End If
                                CellByteCount = m_EE.ByteValueAt(CellIndex + ByteCount)
                                ' Bytes below 32 or above 127 are shown as a period, so control
                                ' codes and high bytes never reach the cell as raw characters.
                                If CellByteCount < 32 Or CellByteCount > 127 Then CellByteCount = CByte(&H2E)
                                g1(RowCount, CellIndex + 1) = Chr(CellByteCount)
                            Next
                        Case Mode.decval
                            g1(RowCount, 0) = Format(ByteCount, "0000")
                            For CellIndex As UShort = 0 To 15
                                If CellIndex + ByteCount >= m_EE.UserMemoryBytesToReadWrite Then Exit For
                                Dim ParameterName As String = m_EE.EEMap.GetParameterForOffset(CShort(CellIndex + ByteCount))
                                If ParameterName Is Nothing Then
                                    WasOverride = False
                                Else
                                    WasOverride = m_EE.Override(ParameterName)
                                End If
                                CellByteCount = m_EE.ByteValueAt(CellIndex + ByteCount)
                                ' Three digits, so a byte of 7 shows as "007".
                                g1(RowCount, CellIndex + 1) = Format(CellByteCount, "000")
                            Next
                        Case Mode.hexval
                            g1(RowCount, 0) = Format(ByteCount, "X").PadLeft(4, "0"c)
                            For CellIndex As UShort = 0 To 15
                                If CellIndex + ByteCount >= m_EE.UserMemoryBytesToReadWrite Then Exit For
                                Dim ParameterName As String = m_EE.EEMap.GetParameterForOffset(CShort(CellIndex + ByteCount))
                                If ParameterName Is Nothing Then
                                    WasOverride = False
                                Else
                                    WasOverride = m_EE.Override(ParameterName)
                                End If
                                CellByteCount = m_EE.ByteValueAt(CellIndex + ByteCount)
                                ' Two hex digits, so a byte of 10 shows as "0A".
                                g1(RowCount, CellIndex + 1) = Format(CellByteCount, "X").PadLeft(2, "0"c)
                            Next
                    End Select
                Next

                ' A new factory is built on every redraw and its RightClick handler is attached
                ' each time. Only the decimal radio button selects decimal entry; ASCII and hex
                ' both use hex entry.
                Dim ColorCellFactory As New ColoredCellFactory
                ColorCellFactory.EE = EE
                ColorCellFactory.OverrideType = ColoredCellFactory.OverrideTypes.Cell

                If rbDecimal.IsChecked = True Then
                    ColorCellFactory.DataEntryMode = ColoredCellFactory.DataEntryModes.Dec
                Else
                    ColorCellFactory.DataEntryMode = ColoredCellFactory.DataEntryModes.Hex
                End If

                'raise a right click event
                AddHandler ColorCellFactory.RightClick, AddressOf RightClick

                g1.CellFactory = ColorCellFactory
                ' Forces a repaint so the new factory draws every cell.
                g1.InvalidateVisual()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Memory Editor", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If

    End Sub

    Public Sub DisableInteraction()
        g1.IsReadOnly = True
        btnLoad.IsEnabled = False
        btnSave.IsEnabled = False
        rbAscii.IsEnabled = False
        rbDecimal.IsEnabled = False
        rbHex.IsEnabled = False
        txtFirmware.IsEnabled = False
    End Sub

#Region " RightClick logic "

    ''' <summary>
    ''' One menu and one item are shared by all rows. The item's DataContext carries the parameter
    ''' name of the row last right-clicked.
    ''' </summary>
    Private WithEvents ContextMenu1 As New System.Windows.Controls.ContextMenu
    Dim MenuItem1 As New System.Windows.Controls.MenuItem

    ''' <summary>
    ''' Set by RightClick and cleared on each right button-up. If no RightClick arrived since the
    ''' last button-up, the grid's menu is removed.
    ''' </summary>
    Dim _mouseOverRow As Boolean = False
    Private Sub g1_MouseRightButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles g1.MouseRightButtonUp
        If _mouseOverRow = False Then ' we dont have a menu
            g1.ContextMenu = Nothing
        End If
        _mouseOverRow = False
    End Sub

    ''' <summary>
    ''' Right Click over the grid
    ''' </summary>
    Private Sub RightClick(ByVal RowNumber As Integer)

        _mouseOverRow = True

        Dim ID As String

        ' The lookup key is the row's starting offset in decimal, whatever the display mode, as
        ' ColoredCellFactory looks it up.
        ID = CStr(RowNumber * NUMDATACOLS)

        'try to find it in the EEPROM DB
        Dim MyRow As DataRow = m_EE.EEMap.GetRowForID(ID)

        ' Rows with no map entry leave the grid's menu as it was.
        If MyRow IsNot Nothing Then

            Dim sParam As String = CStr(MyRow("Parameter"))

            ' Set before the handlers are attached, so loading the current state does not write an
            ' override back.
            MenuItem1.IsChecked = EE.Override(sParam)

            MenuItem1.DataContext = sParam

            'add handlers
            AddHandler MenuItem1.Checked, AddressOf MenuItem1_Checked
            AddHandler MenuItem1.Unchecked, AddressOf MenuItem1_Checked

            g1.ContextMenu = ContextMenu1

        End If
    End Sub
    ''' <summary>
    ''' Despite its name, this handles Closed. It detaches what RightClick attached.
    ''' </summary>
    Private Sub ContextMenu1_Closing(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenu1.Closed

        RemoveHandler MenuItem1.Checked, AddressOf MenuItem1_Checked
        RemoveHandler MenuItem1.Unchecked, AddressOf MenuItem1_Checked

    End Sub

    Private Sub MenuItem1_Checked(ByVal sender As Object, ByVal e As EventArgs)

        ' Ignores check changes made while the menu is not open.
        If ContextMenu1.IsOpen = True Then

            Dim isOverride As Boolean = CType(sender, System.Windows.Controls.MenuItem).IsChecked
            Dim sPar As String = CType(CType(sender, System.Windows.Controls.MenuItem).DataContext, String)

            ' Stores the new override for the parameter, then rebuilds the grid with a fresh
            ' factory over the updated memory.
            EE.Override(sPar) = isOverride

            RedrawGrid()

        End If

    End Sub

#End Region

#Region " Controls "


    ''' <summary>
    ''' All three radio buttons share this handler. The null checks matter because Checked can fire
    ''' while the XAML is still loading, before the later buttons and the grid are assigned.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbHex.Checked, rbAscii.Checked, rbDecimal.Checked

        If rbAscii IsNot Nothing AndAlso rbAscii.IsChecked = True Then
            CurrentMode = Mode.ascval
        ElseIf Not rbDecimal Is Nothing AndAlso rbDecimal.IsChecked = True Then
            CurrentMode = Mode.decval
        ElseIf Not rbHex Is Nothing AndAlso rbHex.IsChecked = True Then
            CurrentMode = Mode.hexval
        End If

        If g1 IsNot Nothing Then RedrawGrid()

    End Sub

#End Region

#Region " Editing "


    Private Sub g1_BeginningEdit(ByVal sender As System.Object, ByVal e As C1.WPF.FlexGrid.CellEditEventArgs) Handles g1.BeginningEdit
        ' Blocks editing of the offset column and of header rows, which have negative indices.
        If e.Column <= 0 Or e.Row < 0 Then e.Cancel = True
    End Sub

#End Region

#Region " Buttons "

    ''' <summary>
    ''' Loads the chosen file into the memory and redraws. Any failure, including a missing EE,
    ''' resets the cursor and is rethrown wrapped in MemoryEditorException.
    ''' </summary>
    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click

        Try
            Dim objMYFd As New OpenFileDialog()

            objMYFd.Multiselect = False

            If objMYFd.ShowDialog() = True Then

                Me.Cursor = Cursors.Wait
                EE.LoadFromMotorolaHexFile(objMYFd.FileName)
                RedrawGrid()
                Me.Cursor = Cursors.Arrow
                MessageBox.Show("Load Complete!", "Hex File Load", MessageBoxButton.OK, MessageBoxImage.Information)

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            Throw New MemoryEditorException("Error Loading Motorola Hex File", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Saving leaves the memory unchanged, so there is no redraw. Failures are rethrown wrapped in
    ''' MemoryEditorException.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click

        Try
            Dim objMYFd As New SaveFileDialog

            If objMYFd.ShowDialog() = True Then
                Me.Cursor = Cursors.Wait
                EE.SaveToMotorolaHexFile(objMYFd.FileName)
                Me.Cursor = Cursors.Arrow
                MessageBox.Show("Save Complete!", "Hex File Save", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception

            Throw New MemoryEditorException("Error Saving Motorola Hex File", ex)
        End Try

    End Sub

#End Region


End Class
