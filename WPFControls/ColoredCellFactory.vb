' Colors the background of FlexGrid data cells according to whether the value they show is marked
' as overridden in a UserMemory object, whether they fall inside the grid's current selection, or
' neither. CreateCell picks one of two layouts through OverrideType. In Header mode the ID is read
' from column 1 of the row. In Cell mode the ID in column 0 is looked up in EEMap, parsed as hex
' first if DataEntryMode asks for it, to find a parameter name. Each colored cell keeps its row
' index, so a right-click on it is raised as RightClick.
Imports System.Windows.Media
Imports ECM_Objects

Public Class ColoredCellFactory : Inherits C1.WPF.FlexGrid.CellFactory

    ''' <summary>
    ''' Backing field for EE, read directly by Cell mode, so it must be assigned before the grid
    ''' creates cells.
    ''' </summary>
    Private m_EE As UserMemory

    Public Enum OverrideTypes
        Header
        Cell
    End Enum

    Public Enum DataEntryModes
        Dec
        Hex
    End Enum

    ''' <summary>
    ''' Defaults, used until the owner sets them: Header layout, decimal IDs.
    ''' </summary>
    Private _overrideType As OverrideTypes = OverrideTypes.Header
    Private _dataEntryMode As DataEntryModes = DataEntryModes.Dec

#Region "Overrides"

    Public Overrides Function CreateCell(ByVal grid As C1.WPF.FlexGrid.C1FlexGrid, ByVal cellType As C1.WPF.FlexGrid.CellType, ByVal range As C1.WPF.FlexGrid.CellRange) As System.Windows.FrameworkElement

        ' The base border is changed only for CellType.Cell; column headers and other cell types
        ' are returned exactly as the base built them.
        Dim bdr As Windows.Controls.Border = MyBase.CreateCell(grid, cellType, range)

        Select Case cellType
            Case C1.WPF.FlexGrid.CellType.Cell

                Select Case OverrideType
                    Case OverrideTypes.Header

                        ' In Header mode only column 1 is checked for an override; other columns
                        ' get just the selection tint, or otherwise keep the base background.
                        If range.Column = 1 Then

                            Dim ID As String = CStr(grid(range.Row, range.Column))

                            If EE.Override(ID) = True Then
                                bdr.Background = New SolidColorBrush(System.Windows.Media.Colors.Cyan)
                            Else
                                ' Selection test with inclusive bounds: with rows 2–4 and columns
                                ' 1–3 selected, cell (3,1) gets the light blue tint.
                                If range.Column >= grid.Selection.LeftColumn AndAlso range.Column <= grid.Selection.RightColumn AndAlso range.Row <= grid.Selection.BottomRow AndAlso range.Row >= grid.Selection.TopRow Then
                                    bdr.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 186, 221, 233))
                                Else
                                    bdr.Background = New SolidColorBrush(System.Windows.Media.Colors.LightSteelBlue)
                                End If

                            End If
                        Else
                            If range.Column >= grid.Selection.LeftColumn AndAlso range.Column <= grid.Selection.RightColumn AndAlso range.Row <= grid.Selection.BottomRow AndAlso range.Row >= grid.Selection.TopRow Then
                                bdr.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 186, 221, 233))
                            End If
                        End If


                        'Store the corresponding rows index to the datacontext of the borders. This alows us to change a row highlight color successfully after resorting the colimns.
                        bdr.DataContext = range.Row
                        ' Right-clicking this border raises RightClick with the row index stored
                        ' just above.
                        AddHandler bdr.MouseRightButtonUp, AddressOf bdr_MouseRightButtonUp

                    Case OverrideTypes.Cell
                        If range.Column <> 0 Then

                            ' In Cell mode, column 0 holds the row's ID and columns from 1 on are
                            ' colored using it.
                            Dim ID As String = CStr(grid(range.Row, 0))
                            Dim Row As DataRow = Nothing

                            Select Case DataEntryMode

                                Case DataEntryModes.Hex
                                    ' The "&H" prefix makes CInt read the ID as hexadecimal, so
                                    ' "1A" becomes 26 and the map is searched for "26". Text that
                                    ' is not valid hex makes CInt throw.
                                    Dim ID_int As Integer = CInt("&H" & ID)

                                    Dim DecID As Integer = range.Row

                                    Row = m_EE.EEMap.GetRowForID(ID_int.ToString)

                                Case DataEntryModes.Dec
                                    ' In Dec mode the ID text is passed to the map unchanged.
                                    Row = m_EE.EEMap.GetRowForID(ID)

                            End Select

                            If Row IsNot Nothing Then
                                ' A found map row must have a "Parameter" column; its value is the
                                ' key checked against the override list.
                                Dim Param As String = CStr(Row.Item("Parameter"))

                                If EE.Override(Param) = True Then
                                    bdr.Background = New SolidColorBrush(System.Windows.Media.Colors.Cyan)
                                Else
                                    If range.Column >= grid.Selection.LeftColumn AndAlso range.Column <= grid.Selection.RightColumn AndAlso range.Row <= grid.Selection.BottomRow AndAlso range.Row >= grid.Selection.TopRow Then
                                        bdr.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 186, 221, 233))
                                    Else
                                        bdr.Background = New SolidColorBrush(System.Windows.Media.Colors.White)
                                    End If
                                End If
                            Else
                                ' IDs with no map entry still get the selection tint or white,
                                ' never cyan.
                                If range.Column >= grid.Selection.LeftColumn AndAlso range.Column <= grid.Selection.RightColumn AndAlso range.Row <= grid.Selection.BottomRow AndAlso range.Row >= grid.Selection.TopRow Then
                                    bdr.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 186, 221, 233))
                                Else
                                    bdr.Background = New SolidColorBrush(System.Windows.Media.Colors.White)
                                End If
                            End If

                            'Store the corresponding rows index to the datacontext of the borders. This alows us to change a row highlight color successfully after resorting the colimns.
                            bdr.DataContext = range.Row
                            AddHandler bdr.MouseRightButtonUp, AddressOf bdr_MouseRightButtonUp
                        Else
                            ' Column 0 gets the system control brush and no right-click handler,
                            ' though its row index is still stored.
                            bdr.Background = System.Windows.SystemColors.ControlBrush

                            bdr.DataContext = range.Row
                        End If

                End Select

        End Select

        Return bdr

    End Function
#End Region

    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(value As UserMemory)
            m_EE = value
        End Set
    End Property

    Public Property OverrideType() As OverrideTypes
        Get
            Return _overrideType
        End Get
        Set(value As OverrideTypes)
            _overrideType = value
        End Set
    End Property

    Public Property DataEntryMode() As DataEntryModes
        Get
            Return _dataEntryMode
        End Get
        Set(value As DataEntryModes)
            _dataEntryMode = value
        End Set
    End Property

    Private Sub bdr_MouseRightButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        'Get the RowNumber from the Datacontext property
        Dim RowNumber As Integer = Convert.ToInt32(DirectCast(sender, System.Windows.Controls.Border).DataContext)

        RaiseEvent RightClick(RowNumber)
    End Sub


    ''' <summary>
    ''' Raised with the grid row index of the right-clicked data cell, for the owner to handle.
    ''' </summary>
    Public Event RightClick(ByVal RowNumber As Integer)

End Class
