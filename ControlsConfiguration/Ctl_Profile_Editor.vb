' A Windows Forms user control that lists the profiles in EE's Profiles collection, shows the
' selected profile's bytes in a 16-column grid and draws a stacked bar chart of the memory they
' use. It lets the user add profiles from a macro or a macro group, import, export, rename, remove
' and annotate them. Every rebuild of the list goes through UpdateProfilesList, which refreshes
' the chart and sets the selection; the selection handler then fills the name and notes and calls
' RedrawGrid. Profiles are matched to list entries by string reference, so the list must be
' rebuilt after any name change. The ZALVOLORProfiles flag decides which profiles, by PreLoad, are
' listed, charted and created, and which space limit applies.
Option Explicit On
Option Strict On

Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Objects.Profile

Public Class Ctl_Profile_Editor

    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Initialize()
    End Sub

#End Region

#Region "Private Declarations"
    ''' <summary>
    ''' Not Nothing after construction, because Initialize creates an empty instance and the EE
    ''' setter ignores Nothing. The loops over m_EE.Profiles therefore run without a null check.
    ''' </summary>
    Private WithEvents m_EE As UserMemorySpa
    ''' <summary>
    ''' Set by InitializeGrid, so the Locked style and the starting rows are built only once, even
    ''' though RedrawGrid and Initialize run many times.
    ''' </summary>
    Private GridInitialized As Boolean = False
    Private CurrentMode As Mode = Mode.hexval

    'Constant fields
    Const NUMDATAROWS As Integer = 17
    ''' <summary>
    ''' Total grid columns. Column 0 holds the profile number and columns 1 to 15 hold data bytes,
    ''' so a full row carries 15 bytes. The space figures divide byte sizes by this value to count
    ''' rows.
    ''' </summary>
    Const NUMDATACOLS As Integer = 16
    ''' <summary>
    ''' Space limits in bytes for profiles with PreLoad True and False. Divided by 16 and rounded,
    ''' they give 40 and 16 rows; Convert.ToInt64 rounds 15.9375 up to 16.
    ''' </summary>
    Const AVALSPACEPRELOAD As Long = 640 '(40*16 bytes) 
    Const AVALSPACECUSTOMER As Long = 255 '(15.9375*16 bytes)
    Const PCT_FORMAT As String = "0.00"

    ''' <summary>
    ''' Locked is a copy of Normal with a light blue background and centred text, applied to the
    ''' rows InitializeGrid creates.
    ''' </summary>
    Dim gstyle As C1.Win.C1FlexGrid.CellStyle
    Dim nstyle As C1.Win.C1FlexGrid.CellStyle
#End Region

#Region " Properties "

    ' public enumerations
    Public Enum Mode
        hexval
        decval
        ascval
    End Enum

    ''' <summary>
    ''' Assigning a new object rebuilds the list, the chart and the grid. Nothing is ignored and the
    ''' previous object stays.
    ''' </summary>
    Property EE() As UserMemorySpa
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemorySpa)
            If Not (Value Is Nothing) Then
                m_EE = Value
                Call UpdateProfilesList()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing the mode only re-renders the grid; it does not change which radio button is
    ''' checked.
    ''' </summary>
    Property DisplayMode() As Mode
        Get
            Return (CurrentMode)
        End Get
        Set(ByVal Value As Mode)
            CurrentMode = Value
            Call RedrawGrid()
        End Set
    End Property

    Private m_DataFilePath As String = ""
    Public Property DataFilePath() As String
        Get
            Return (m_DataFilePath)
        End Get
        Set(ByVal Value As String)
            m_DataFilePath = Value
        End Set
    End Property

    Private m_ZALVOLORUser As Boolean = False
    Public Property ZALVOLORUser() As Boolean
        Get
            Return (m_ZALVOLORUser)
        End Get
        Set(ByVal value As Boolean)
            m_ZALVOLORUser = value
            Call UpdateDisplay()
        End Set
    End Property

    Private m_ZALVOLORProfiles As Boolean = False
    Public Property ZALVOLORProfiles() As Boolean
        Get
            Return (m_ZALVOLORProfiles)
        End Get
        Set(ByVal value As Boolean)
            ' Setting this does not refresh the list or the buttons. That happens on the next EE
            ' or ZALVOLORUser assignment.
            m_ZALVOLORProfiles = value
        End Set
    End Property

    Private m_SmallChip As Boolean = False
    Public Property SmallChip() As Boolean
        Get
            Return (m_SmallChip)
        End Get
        Set(ByVal value As Boolean)
            m_SmallChip = value
        End Set
    End Property
#End Region

#Region "Private Subroutines"


    ''' <summary>
    ''' Runs from the constructor and again from Load. The chart is set up first because
    ''' UpdateProfilesList refreshes it, and the grid is built lazily by the RedrawGrid that the
    ''' list update triggers.
    ''' </summary>
    Private Sub Initialize()
        If m_EE Is Nothing Then m_EE = New UserMemorySpa("")

        Call InitializeChart()
        Call UpdateDisplay()
        Call UpdateProfilesList()
    End Sub
    ''' <summary>
    ''' The editing controls are hidden only when preload profiles are shown and ZALVOLORUser is
    ''' False. Notes are disabled instead of hidden.
    ''' </summary>
    Private Sub UpdateDisplay()
        txtNotes.Enabled = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
        btnImport.Visible = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
        btnExport.Visible = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
        btnAdd.Visible = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
        btnRename.Visible = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
        btnRemove.Visible = (Not Me.ZALVOLORProfiles) Or Me.ZALVOLORUser
    End Sub

    ''' <summary>
    ''' Builds the starting rows from the first profile in the collection, whatever its PreLoad, or
    ''' a single blank row when there are none. Convert.ToInt16 rounds halves to even: a 40-byte
    ''' first profile gives 2.5 + 1 = 3.5, rounded to 4 rows, and a 24-byte one gives 1.5 + 1 = 2.5,
    ''' rounded to 2.
    ''' </summary>
    Private Sub InitializeGrid()
        gstyle = gEditor.Styles.Add("Locked", gEditor.Styles("Normal"))
        gstyle.BackColor = Drawing.Color.LightSteelBlue
        gstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        nstyle = gEditor.Styles("Normal")
        nstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        Dim RowCounter As Short
        If m_EE.Profiles.Count > 0 Then
            Dim NumRows As Short = Convert.ToInt16((m_EE.Profiles(0).Size / NUMDATACOLS) + 1)

            For RowCounter = 1 To NumRows
                ' Each row starts with the profile number in column 0; the other columns stay
                ' empty until RedrawGrid fills them.
                gEditor.AddItem(DisplayValue(m_EE.Profiles(0).Number))
                gEditor.Rows.Item(RowCounter).Style = gstyle
            Next
        Else
            RowCounter = 1
            ' Fifteen tabs split the item into 16 empty cells, one per column.
            gEditor.AddItem(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            gEditor.Rows.Item(RowCounter).Style = gstyle
        End If

        GridInitialized = True
    End Sub
    ''' <summary>
    ''' Wraps to column 1 of the next row once the column passes 15, leaving column 0 for the
    ''' profile number. For example, column 16 on row 3 becomes column 1 on row 4.
    ''' </summary>
    Private Sub UpdateCounters(ByRef ColCounter As Integer, ByRef RowCounter As Integer)
        If ColCounter > NUMDATACOLS - 1 Then
            RowCounter += 1
            ColCounter = 1
        End If
    End Sub
    ''' <summary>
    ''' Writes one value at the current position and moves one column on, adding a row when the
    ''' position runs past the grid. The new row copies column 0 of the row above, so every
    ''' continued row still shows the profile number.
    ''' </summary>
    Private Sub UpdateGridItem(ByRef ColCounter As Integer, ByRef RowCounter As Integer, ByVal Value As String)
        Dim str As String

        UpdateCounters(ColCounter, RowCounter)
        If RowCounter < gEditor.Rows.Count Then
            gEditor.Item(RowCounter, ColCounter) = Value

        Else
            str = DirectCast(gEditor.Item(RowCounter - 1, 0), String)
            gEditor.AddItem(str)
            gEditor.Item(RowCounter, ColCounter) = Value
        End If
        ColCounter += 1

    End Sub
    ''' <summary>
    ''' Clears the grid down to one data row and rebuilds it for the profile whose Name is the
    ''' list's selected item. Row 1 holds the name bytes and a 0 terminator. From row 2, each
    ''' command is written as its size, command byte and parameters, followed by a 0 end marker and
    ''' the low and high checksum bytes.
    ''' </summary>
    Private Sub RedrawGrid()
        Dim RowCounter, ColCounter As Integer
        Dim Pfl As New ProfileSpa
        Try
            If Not GridInitialized Then Call InitializeGrid()

            ' clear the grid
            Do While gEditor.Rows.Count > 2   ' must stay at least one row for scroll bar to disappear
                gEditor.Rows.Remove(gEditor.Rows.Count - 1)
            Loop

            ' If no item is selected on the list box then turn off the grid
            Pfl = Nothing
            For Each itm As Profile In m_EE.Profiles
                ' Is compares references, so a profile is found only when its Name is the same
                ' string instance the list was filled with in UpdateProfilesList.
                If itm.Name Is lstProfiles.SelectedItem Then
                    Pfl = CType(itm, ProfileSpa)
                    Exit For
                Else
                    Pfl = Nothing
                End If
            Next

            ' The current row is put back after the rebuild, and painting is suspended while cells
            ' change.
            Dim CurRow As Integer = gEditor.Row
            gEditor.Redraw = False

            If Not Pfl Is Nothing Then

                ' Draw the profile number, size, name and checksum
                Dim RowEnd As Integer = Convert.ToInt16((Pfl.Size / NUMDATACOLS) + 0.5)
                ' RowEnd rounds Size / 16 + 0.5, so 40 bytes give 3 rows, 24 bytes give 2 and 8
                ' bytes give 1. Existing rows are blanked and missing ones added, each with the
                ' profile number in column 0.
                For RowCounter = 1 To RowEnd
                    If RowCounter < gEditor.Rows.Count Then
                        For ColCounter = 0 To NUMDATACOLS - 1
                            gEditor.Item(RowCounter, ColCounter) = ""
                        Next
                    End If

                    If RowCounter < gEditor.Rows.Count Then
                        gEditor.Item(RowCounter, 0) = DisplayValue(Pfl.Number)
                    Else
                        gEditor.AddItem(DisplayValue(Pfl.Number))
                    End If
                Next

                ' Add the profile name
                RowCounter = 1
                ' Name bytes fill row 1 from column 1. After the loop ColCounter is Count + 1, so
                ' the next statement puts the 0 terminator just past the name, at column 15 for a
                ' 14-character name.
                For ColCounter = 1 To Pfl.NameAsByteArray.Count
                    gEditor.Item(RowCounter, ColCounter) = DisplayValue(Pfl.NameAsByteArray.Item(ColCounter - 1))
                Next

                gEditor.Item(RowCounter, ColCounter) = DisplayValue(0)

                ' Draw the profile commands and parameters
                RowCounter = 2
                ' Commands start at row 2, column 1; UpdateGridItem wraps after column 15 and
                ' grows the grid as needed.
                ColCounter = 1
                For Each PCmd As ProfileCommand In Pfl.Commands
                    ' Each command is written size first, then the command byte, then its
                    ' parameters, so the grid shows the bytes in stored order.
                    UpdateGridItem(ColCounter, RowCounter, DisplayValue(Convert.ToByte(PCmd.Size)))

                    UpdateGridItem(ColCounter, RowCounter, DisplayValue(PCmd.Command))
                    For Each p As Byte In PCmd.Parameters
                        UpdateGridItem(ColCounter, RowCounter, DisplayValue(p))
                    Next
                Next

                ' Add the end of profile number
                UpdateGridItem(ColCounter, RowCounter, DisplayValue(0))

                ' The two checksum bytes end the profile, low byte first.
                UpdateGridItem(ColCounter, RowCounter, DisplayValue(Pfl.CheckSumLow))

                UpdateGridItem(ColCounter, RowCounter, DisplayValue(Pfl.CheckSumHigh))

            Else
                ' if we don't have profiles, lets just leave Profile data rows empty
                For ColCounter = 0 To NUMDATACOLS - 1
                    ' With no profile selected, row 1 is blanked and any further rows removed,
                    ' leaving one empty data row.
                    gEditor.Item(1, ColCounter) = ""
                Next
                Do While gEditor.Rows.Count > 2
                    gEditor.Rows.Remove(gEditor.Rows.Count - 1)
                Loop
            End If

            gEditor.Row = CurRow
            gEditor.Redraw = True
        Catch ex As Exception
            ' The row and column reached point to the cell that was being written when the error
            ' occurred.
            MessageBox.Show(ex.ToString() & vbCrLf & "RowCounter: " & RowCounter & vbCrLf & "ColCounter: " & ColCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Formats one byte-sized value for the current mode. ASCII shows characters outside 32 to 127
    ''' as a period (Chr(46)). Decimal pads to three digits, so 7 becomes 007, and hex pads to two,
    ''' so 10 becomes 0A. In hex mode Convert.ToByte throws for values outside 0 to 255, which
    ''' RedrawGrid's Catch reports.
    ''' </summary>
    Private Function DisplayValue(ByVal Value As Short) As String
        Dim ReturnValue As String = Nothing

        Select Case CurrentMode
            Case Mode.ascval
                If Value < 32 Or Value > 127 Then
                    Value = 46
                End If
                ReturnValue = Chr(Value)
            Case Mode.decval
                ReturnValue = Format(Convert.ToString(Value), "").PadLeft(3, "0"c)
            Case Mode.hexval
                ReturnValue = Format(Convert.ToByte(Value), "X").PadLeft(2, "0"c)
        End Select

        Return (ReturnValue)
    End Function

    ''' <summary>
    ''' Lists only profiles whose PreLoad equals ZALVOLORProfiles. Items.Clear leaves SelectedIndex
    ''' at -1, so setting it to 0 raises SelectedIndexChanged, which fills the name, the notes and
    ''' the grid.
    ''' </summary>
    Private Sub UpdateProfilesList()
        lstProfiles.Items.Clear()
        For Each pfl As Profile In m_EE.Profiles
            If pfl.PreLoad = Me.ZALVOLORProfiles Then
                lstProfiles.Items.Add(pfl.Name)
            End If
        Next

        ' The chart is refreshed before the selection is set, so it matches the rebuilt list even
        ' when nothing gets selected.
        Call UpdateChart()

        If lstProfiles.Items.Count > 0 Then
            lstProfiles.SelectedIndex = 0
        Else
            txtCurrentName.Text = ""
            txtNotes.Text = ""
            Call RedrawGrid()
        End If
    End Sub

    ''' <summary>
    ''' Appends the commands of one macro file to pfl and reports whether pfl now fits. Space is
    ''' counted in rows: 40 for PreLoad profiles and 16 otherwise, minus the rounded rows of each
    ''' existing profile with the same PreLoad, floored at 0. For example, 16 rows with an existing
    ''' 100-byte profile (6.25, rounded to 6) leave 10. pfl is not in the collection yet, so it does
    ''' not count against itself.
    ''' </summary>
    Private Function LoadProfileData(ByVal fName As String, ByRef pfl As Profile, ByRef ErrorMessage As String) As Boolean
        Dim macfilman As New Global.ZALVOLOR.MacroObjects.MacroFileManager
        Dim macLst As New Global.ZALVOLOR.MacroObjects.MacroCollection
        Dim lMac As Global.ZALVOLOR.MacroObjects.Macro
        Dim AvailableSpace As Long

        If pfl.PreLoad Then
            AvailableSpace = Convert.ToInt64(AVALSPACEPRELOAD / NUMDATACOLS)
        Else
            AvailableSpace = Convert.ToInt64(AVALSPACECUSTOMER / NUMDATACOLS)
        End If

        ' Profiles with the same PreLoad count against the space, and a matching name in any
        ' profile ends the check at once.
        For Each ProfItem As Profile In m_EE.Profiles
            If ProfItem.Name = pfl.Name Then
                ErrorMessage = "A profile of this name already exist in this program."
                Return (False)
            ElseIf ProfItem.PreLoad = pfl.PreLoad Then
                If AvailableSpace > Convert.ToInt64(ProfItem.Size) / NUMDATACOLS Then
                    AvailableSpace -= Convert.ToInt64(ProfItem.Size / NUMDATACOLS)
                Else
                    AvailableSpace = 0
                End If
            End If
        Next

        ' Commands are appended before the size test, so a failing call still leaves them in pfl.
        ' btnAdd then exits without adding the profile.
        lMac = macfilman.GetMacro(fName)

        For Each Cmd As Global.ZALVOLOR.MacroObjects.Command In lMac.Commands
            Dim ProfileCmd As New ProfileCommand(Cmd.CmdToByteArray())
            pfl.Commands.Add(ProfileCmd)
        Next

        ' Compares rounded rows. Because commands accumulate over repeated calls, this covers
        ' every file loaded so far. A 200-byte profile needs 12.5 rows, rounded to 12, and so fits
        ' in 12 remaining rows.
        If AvailableSpace >= Convert.ToInt64(pfl.Size / NUMDATACOLS) Then
            Return (True)
        Else
            ErrorMessage = "The profile you are trying to add is bigger than the available space."
            Return (False)
        End If
    End Function

#End Region

#Region "Resource Function Prototypes"
    ''' <summary>
    ''' Resets the chart to an empty stacked bar chart on a 0 to 100 scale. UpdateChart calls it
    ''' again to drop the previous series before binding new ones.
    ''' </summary>
    Private Sub InitializeChart()
        chrAvailableSpace.Title = "% Memory Used"
        chrAvailableSpace.TitleVisible = True
        chrAvailableSpace.ChartArea.AxisX.Visible = False
        chrAvailableSpace.YAxisTitle = ""
        chrAvailableSpace.ChartArea.AxisY.Max = 100
        chrAvailableSpace.ChartArea.AxisY.Min = 0
        chrAvailableSpace.ChartGroups.Group0.Stacked = True
        chrAvailableSpace.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        chrAvailableSpace.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar

    End Sub

    ''' <summary>
    ''' Builds a one-row DataTable: its first column labels the bar and each further column holds
    ''' one listed profile's share of space in rows, as a percentage. One stacked series is then
    ''' bound per profile. With PreLoad profiles, an 80-byte profile is 5 of 40 rows, 12.5%;
    ''' otherwise a 48-byte profile is 3 of 16 rows, 18.75%. The title shows the sum with two
    ''' decimals.
    ''' </summary>
    Private Sub UpdateChart()
        Dim PctUsed As Double = 0
        Dim ProfPct As Double = 0

        Dim dt As New DataTable("ProfileSpaceUsed")
        Dim DataRow(0) As Object
        dt.Columns.Add("SpaceUsed", Type.GetType("System.String"))
        DataRow(0) = "Profiles"
        Dim AvailableSpace As Long
        If ZALVOLORProfiles() Then
            AvailableSpace = AVALSPACEPRELOAD
        Else
            AvailableSpace = AVALSPACECUSTOMER
        End If

        For Each pfl As Profile In m_EE.Profiles
            If pfl.PreLoad = Me.ZALVOLORProfiles Then
                ProfPct = Convert.ToInt64(pfl.Size / NUMDATACOLS) / Convert.ToInt64(AvailableSpace / NUMDATACOLS) * 100
                PctUsed += ProfPct

                ReDim Preserve DataRow(DataRow.GetUpperBound(0) + 1)
                ' Columns are named after profiles, so names must be unique or Columns.Add throws.
                ' The add, rename and import handlers refuse duplicate names.
                dt.Columns.Add(pfl.Name, Type.GetType("System.String"))
                DataRow(DataRow.GetUpperBound(0)) = (Convert.ToInt64(pfl.Size / NUMDATACOLS) / Convert.ToInt64(AvailableSpace / NUMDATACOLS) * 100)
            End If
        Next
        dt.Rows.Add(DataRow)

        InitializeChart()

        Me.chrAvailableSpace.Title = Format(PctUsed, PCT_FORMAT) & "% Memory Used"

        Dim dv As DataView = dt.DefaultView

        ' Both loops walk the same collection with the same PreLoad filter, so series index Cnt
        ' lines up with the columns added above.
        Dim Cnt As Integer = 0
        For Each prof As Profile In m_EE.Profiles
            If prof.PreLoad = Me.ZALVOLORProfiles Then
                ' Each Random is seeded from the previous value, so the colors depend only on the
                ' position Cnt. A profile at the same position keeps its color across refreshes,
                ' and each component falls in 0 to 254.
                Dim R As Integer = New Random(Cnt).Next Mod 255
                Dim G As Integer = New Random(R).Next Mod 255
                Dim B As Integer = New Random(G).Next Mod 255
                ' Add and index to view starting from zero.
                Me.chrAvailableSpace.BindSeries(Cnt, dv, prof.Name, Drawing.Color.FromArgb(R, G, B))
                Cnt += 1
            End If
        Next

    End Sub
#End Region

#Region "Public Member Functions"
    ''' <summary>
    ''' Turns off editing and selection. UpdateDisplay can later enable txtNotes again, and a list
    ''' selection change enables Remove and Rename.
    ''' </summary>
    Public Sub DisableInteraction()
        btnAdd.Enabled = False
        btnExport.Enabled = False
        btnImport.Enabled = False
        btnRemove.Enabled = False
        btnRename.Enabled = False
        gEditor.AllowEditing = False
        GroupBox1.Enabled = False
        lstProfiles.Enabled = False
        rbAscii.Enabled = False
        rbDecimal.Enabled = False
        rbHex.Enabled = False
        txtCurrentName.Enabled = False
        txtNotes.Enabled = False
    End Sub
#End Region

#Region "Control Event Handlers"
    ''' <summary>
    ''' Each button's Tag, 0, 1 or 2, picks hex, decimal or ASCII. Any other non-empty Tag keeps the
    ''' current mode but still redraws the grid, and a button with no Tag does nothing.
    ''' </summary>
    Private Sub rbDisplayMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbHex.CheckedChanged, rbDecimal.CheckedChanged, rbAscii.CheckedChanged
        If Not sender Is Nothing Then
            Dim oRadBtn As RadioButton = CType(sender, RadioButton)
            If Not oRadBtn.Tag Is Nothing Then
                Select Case oRadBtn.Tag.ToString
                    Case "0"
                        Me.CurrentMode = Ctl_Profile_Editor.Mode.hexval
                    Case "1"
                        Me.CurrentMode = Ctl_Profile_Editor.Mode.decval
                    Case "2"
                        Me.CurrentMode = Ctl_Profile_Editor.Mode.ascval
                End Select
                Call RedrawGrid()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates a profile from a selected macro, or from every macro in a selected group, named
    ''' after the selection cut to 14 characters. The profile is added only if every file passes
    ''' LoadProfileData. A cancelled dialog or an empty selection exits without change, and Finally
    ''' disposes the dialog on every path.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim DlgMacro As New dlgGroupMacroSelection
        DlgMacro.DataFilePath = Me.DataFilePath
        Dim pfl As Profile = New ProfileSpa()
        Dim MacFilesToLoad() As String = Nothing ' Nothing to signify null or default dimension

        Try
            With pfl
                ' If the profile is being created by the ZALVOLOR Code set preload to true
                .PreLoad = Me.ZALVOLORProfiles

                If DlgMacro.ShowDialog() = DialogResult.OK Then
                    If DlgMacro.NameOfSelectedGroup <> "" Then ' Macro IS A GROUP
                        If DlgMacro.NameOfSelectedGroup.Length > 14 Then
                            .Name = DlgMacro.NameOfSelectedGroup.Substring(0, 14)
                        Else
                            .Name = DlgMacro.NameOfSelectedGroup
                        End If

                        ' Get the list of all macros in this group

                        Dim MacFileMan As New ZALVOLOR.MacroObjects.MacroFileManager
                        ' GetGroups and GetMacros use this path. The file paths built below join
                        ' DataFilePath and the macro name directly, so the path needs its trailing
                        ' separator.
                        MacFileMan.UserFilesPath = Me.DataFilePath
                        Dim AllGrps As ZALVOLOR.MacroObjects.GroupCollection = MacFileMan.GetGroups()
                        Dim TargetGroup As ZALVOLOR.MacroObjects.Group = Nothing
                        ' Find the group
                        For i As Integer = 0 To AllGrps.Count - 1
                            If AllGrps.Item(i).Name = DlgMacro.NameOfSelectedGroup Then
                                TargetGroup = AllGrps.Item(i)
                                Exit For
                            End If
                        Next
                        If TargetGroup Is Nothing Then
                            MessageBox.Show("Unable to find file corresponding to group " & DlgMacro.NameOfSelectedGroup & ".", "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            ' Exit Try skips the load and the add; Finally still disposes the
                            ' dialog.
                            Exit Try
                        End If

                        Dim AllMacrosList As ZALVOLOR.MacroObjects.MacroCollection = _
                            MacFileMan.GetMacros(ZALVOLOR.MacroObjects.MacroFileManager.MacroTypeOptions.Macro, _
                                                 ECM_Objects.UserMemory.ProductTypes.UserScan)
                        For Each o As Object In TargetGroup.Items
                            If TypeOf o Is ZALVOLOR.MacroObjects.GroupMacroName Then
                                Dim gMac As ZALVOLOR.MacroObjects.GroupMacroName
                                gMac = CType(o, ZALVOLOR.MacroObjects.GroupMacroName)
                                ' Have to find the name to find its type
                                For Each macro As ZALVOLOR.MacroObjects.Macro In AllMacrosList
                                    ' Only group entries whose name matches a known macro are
                                    ' collected. If none match, the profile is added with no
                                    ' commands.
                                    If macro.Name = gMac.Name Then
                                        ' Add this Macro
                                        If Not MacFilesToLoad Is Nothing Then
                                            ' The array grows by one for each match, keeping the
                                            ' group's order.
                                            ReDim Preserve MacFilesToLoad(MacFilesToLoad.GetUpperBound(0) + 1)
                                            MacFilesToLoad(MacFilesToLoad.GetUpperBound(0)) = Me.DataFilePath & macro.Name & ".ECM_Macro"
                                        Else
                                            ReDim MacFilesToLoad(0)
                                            MacFilesToLoad(0) = Me.DataFilePath & macro.Name & ".ECM_Macro"
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    ElseIf DlgMacro.NameOfSelectedMacro <> "" Then    ' MACRO IS A MACRO
                        If DlgMacro.NameOfSelectedMacro.Length > 14 Then
                            .Name = DlgMacro.NameOfSelectedMacro.Substring(0, 14)
                        Else
                            .Name = DlgMacro.NameOfSelectedMacro
                        End If

                        ReDim MacFilesToLoad(0)
                        MacFilesToLoad(0) = Me.DataFilePath & DlgMacro.NameOfSelectedMacro & ".ECM_Macro"
                    Else
                        Exit Sub
                    End If
                Else ' CANCEL WAS PRESSED
                    Exit Sub
                End If
            End With

            If Not MacFilesToLoad Is Nothing Then
                For i As Integer = 0 To MacFilesToLoad.GetUpperBound(0)
                    Dim errmsg As String = String.Empty
                    ' Each call checks the name and the space again with the commands gathered so
                    ' far. The first failure shows its message and leaves EE unchanged.
                    If Not LoadProfileData(MacFilesToLoad(i), pfl, errmsg) Then
                        MessageBox.Show(errmsg, "Add Profile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Next
            End If
            Me.EE.Profiles.Add(pfl)

            ' Rebuilding the list selects its first entry, so the grid shows that profile rather
            ' than necessarily the new one.
            Call UpdateProfilesList()
        Catch ex As Exception
            MessageBox.Show("The following error was encountered while attempting to load a profile:" & vbCrLf & vbCrLf & ex.ToString(), "Add Profile", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            DlgMacro.Dispose()
            DlgMacro = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Enables Remove and Rename for any real selection and never disables them here. It then
    ''' copies the matching profile's name and notes to the text boxes. Setting txtNotes.Text raises
    ''' TextChanged, which writes the same notes back.
    ''' </summary>
    Private Sub lstProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProfiles.SelectedIndexChanged
        If lstProfiles.SelectedIndex <> -1 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
        End If

        For Each Pfl As Profile In m_EE.Profiles
            If Pfl.Name Is lstProfiles.SelectedItem Then
                txtCurrentName.Text = Pfl.Name
                txtNotes.Text = Pfl.Notes
                Exit For
            End If
        Next
        Call RedrawGrid()

    End Sub
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If lstProfiles.SelectedItem Is Nothing Then Exit Sub
        Dim dlgProfileRename As New dlgRenameProfile
        Dim Pfl As Profile = Nothing
        For Each Pfl In m_EE.Profiles
            If Pfl.Name Is lstProfiles.SelectedItem Then
                dlgProfileRename.CurrentName = Pfl.Name
                Exit For
            End If
        Next

        If dlgProfileRename.ShowDialog() = DialogResult.OK Then
            For Each cProfile As Profile In m_EE.Profiles
                ' The check covers every profile, including the one being renamed, so keeping the
                ' current name is refused as a duplicate.
                If cProfile.Name = dlgProfileRename.NewName Then
                    MessageBox.Show("A profile of this name already exist in this program.", "Rename Profile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            Pfl.Name = dlgProfileRename.NewName
            ' The list is rebuilt so it holds the new Name instance, which the reference matches
            ' in the other handlers rely on.
            Call UpdateProfilesList()
        End If
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        For Each Pfl As Profile In m_EE.Profiles
            If Pfl.Name Is lstProfiles.SelectedItem Then
                ' Exit For right after Remove stops the loop from continuing over the changed
                ' collection.
                m_EE.Profiles.Remove(Pfl)
                UpdateProfilesList()
                Exit For
            End If
        Next

        'Update Profile Size used in option screen, by calling UpdateProfilesList() again 
        UpdateProfilesList()
    End Sub
    ''' <summary>
    ''' Load runs Initialize again, which keeps an EE assigned before Load. GridInitialized stays
    ''' True, so the grid styles are not added twice.
    ''' </summary>
    Private Sub Ctl_Profile_Editor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Initialize()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim pfl As Profile = New ProfileSpa()

        Try
            With Me.OpenFileDialog1
                ' ProfileFileType comes from the imported Profile type and sets both the default
                ' extension and the filter.
                .DefaultExt = ProfileFileType
                .Filter = "ECM Profile Data File|*" & Profile.ProfileFileType
                .Title = "Open ECM Profile Data File"

                If .ShowDialog() = DialogResult.OK Then
                    ' Every exit after this point, including the duplicate exit and the Catch,
                    ' restores the default cursor.
                    Me.Cursor = Cursors.WaitCursor

                    ' The file is read before the duplicate check, so a rejected import loads the
                    ' data but adds nothing.
                    pfl.LoadData(.FileName)

                    For Each ProfItem As Profile In m_EE.Profiles
                        If ProfItem.Name = pfl.Name Then
                            Me.Cursor = Cursors.Default
                            MessageBox.Show("A profile of this name already exist in this program.", "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next

                    ' The imported profile appears in the list only if its PreLoad equals
                    ' ZALVOLORProfiles.
                    m_EE.Profiles.Add(pfl)

                    ' UpdateProfilesList already redraws, through the selection or through its
                    ' empty branch, so the grid is drawn twice here.
                    UpdateProfilesList()
                    RedrawGrid()

                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Import Complete!", "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch e1 As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems importing file." & vbCrLf & e1.ToString(), "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            With SaveFileDialog1
                .DefaultExt = ProfileFileType
                .Filter = "ECM Profile Data File|*" & ProfileFileType
                .Title = "Save ECM Profile Data File"

                If .ShowDialog() = DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor

                    ' Only the selected profile is saved, found by reference as in the other
                    ' handlers.
                    For Each pfl As Profile In m_EE.Profiles
                        If pfl.Name Is lstProfiles.SelectedItem Then
                            pfl.SaveData(.FileName)
                            Exit For
                        End If
                    Next

                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Export Complete!", "ECM Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch e1 As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems exporting file." & vbCrLf & e1.ToString(), "ECM Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Notes are stored into the selected profile on each change. When nothing matches, as with an
    ''' empty list, the text is not kept.
    ''' </summary>
    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        For Each Pfl As Profile In m_EE.Profiles
            If Pfl.Name Is lstProfiles.SelectedItem Then
                Pfl.Notes = Me.txtNotes.Text
                Exit For
            End If
        Next
    End Sub
  
#End Region

End Class
