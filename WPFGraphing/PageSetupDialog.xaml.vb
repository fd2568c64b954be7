Imports System.Drawing.Printing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class PageSetupDialog

    Public Sub New()

        InitializeComponent()
        ' Setup waits for Loaded so a caller can assign PrinterSettings after construction.
        AddHandler Loaded, AddressOf PageSetupDialog_Loaded

    End Sub

    ''' <summary>
    ''' Supplies the paper sizes and sources to choose from.
    ''' </summary>
    Public Property PrinterSettings As System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' OK writes into this object directly and Cancel leaves it untouched. ShowDialog returns
    ''' False either way because DialogResult is never set. Left empty, it starts as the printer's
    ''' default page settings. PrinterSettings.DefaultPageSettings itself cannot hold the changes,
    ''' because each read of it returns a new copy.
    ''' </summary>
    Public Property PageSettings As PageSettings

    Public Sub PageSetupDialog_Loaded(sender As Object, _
                                      e As RoutedEventArgs)
        If PrinterSettings Is Nothing Then
            PrinterSettings = New System.Drawing.Printing.PrinterSettings
        End If
        If PageSettings Is Nothing Then
            PageSettings = PrinterSettings.DefaultPageSettings
        End If

        ' Load Paper Sizes
        cboSize.ItemsSource = PrinterSettings.PaperSizes

        For Each currentPaperSize As PaperSize In cboSize.Items
            ' A lone size is chosen even without a name match. Among several sizes with no
            ' match, nothing is selected.
            If currentPaperSize.PaperName = PageSettings.PaperSize.PaperName _
                Or cboSize.Items.Count = 1 Then
                cboSize.SelectedItem = currentPaperSize
                Exit For
            End If
        Next


        ' Load Paper Sources
        cboSource.ItemsSource = PrinterSettings.PaperSources

        For Each source As PaperSource In cboSource.Items
            If source.SourceName = PageSettings.PaperSource.SourceName _
                Or cboSource.Items.Count = 1 Then
                cboSource.SelectedItem = source
                Exit For
            End If
        Next


        ' Page Orientation
        If PageSettings.Landscape = True Then
            rbLandscape.IsChecked = New Nullable(Of Boolean)(True)
        Else
            rbPortrait.IsChecked = New Nullable(Of Boolean)(True)
        End If


        ' Load margins
        txtLeft.Text = Math.Round(Convert.ToDouble(PageSettings.Margins.Left) / 100, 2).ToString("0.00")
        ' Margins are in hundredths of an inch, so 75 shows as "0.75".
        txtRight.Text = Math.Round(Convert.ToDouble(PageSettings.Margins.Right) / 100, 2).ToString("0.00")
        txtTop.Text = Math.Round(Convert.ToDouble(PageSettings.Margins.Top) / 100, 2).ToString("0.00")
        txtBottom.Text = Math.Round(Convert.ToDouble(PageSettings.Margins.Bottom) / 100, 2).ToString("0.00")
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub


    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        Dim leftMargin, rightMargin, topMargin, bottomMargin As Double
        If Not (Double.TryParse(txtLeft.Text, leftMargin) AndAlso Double.TryParse(txtRight.Text, rightMargin) _
            AndAlso Double.TryParse(txtTop.Text, topMargin) AndAlso Double.TryParse(txtBottom.Text, bottomMargin)) Then
            MessageBox.Show("Margins must be numbers.")
            Return
        End If

        Me.PageSettings.PaperSize = CType(cboSize.SelectedItem, PaperSize)
        Me.PageSettings.PaperSource = CType(cboSource.SelectedItem, PaperSource)
        ' Loading always checks exactly one orientation button, so IsChecked has a value here.
        Me.PageSettings.Landscape = rbLandscape.IsChecked.Value

        ' Save margins
        Me.PageSettings.Margins.Left = Convert.ToInt32(leftMargin * 100)
        Me.PageSettings.Margins.Right = Convert.ToInt32(rightMargin * 100)
        Me.PageSettings.Margins.Top = Convert.ToInt32(topMargin * 100)
        Me.PageSettings.Margins.Bottom = Convert.ToInt32(bottomMargin * 100)

        Close()
    End Sub

End Class
