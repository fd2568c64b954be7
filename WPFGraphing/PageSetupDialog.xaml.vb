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
    ''' OK writes into this object directly and Cancel leaves it untouched. ShowDialog returns
    ''' False either way because DialogResult is never set.
    ''' </summary>
    Public Property PrinterSettings As System.Drawing.Printing.PrinterSettings

    Public Sub PageSetupDialog_Loaded(sender As Object, _
                                      e As RoutedEventArgs)
        If PrinterSettings Is Nothing Then
            PrinterSettings = New System.Drawing.Printing.PrinterSettings
        End If

        ' Load Paper Sizes
        cboSize.ItemsSource = PrinterSettings.PaperSizes

        For Each currentPaperSize As PaperSize In cboSize.Items
            ' A lone size is chosen even without a name match. Among several sizes with no
            ' match, nothing is selected.
            If currentPaperSize.PaperName = PrinterSettings.DefaultPageSettings.PaperSize.PaperName _
                Or cboSize.Items.Count = 1 Then
                cboSize.SelectedItem = currentPaperSize
                Exit For
            End If
        Next


        ' Load Paper Sources
        cboSource.ItemsSource = PrinterSettings.PaperSources

        For Each source As PaperSource In cboSource.Items
            If source.SourceName = PrinterSettings.DefaultPageSettings.PaperSource.SourceName _
                Or cboSource.Items.Count = 1 Then
                cboSource.SelectedItem = source
                Exit For
            End If
        Next


        ' Page Orientation
        If PrinterSettings.DefaultPageSettings.Landscape = True Then
            rbLandscape.IsChecked = New Nullable(Of Boolean)(True)
        Else
            rbPortrait.IsChecked = New Nullable(Of Boolean)(True)
        End If


        ' Load margins
        txtLeft.Text = Math.Round(Convert.ToDouble(PrinterSettings.DefaultPageSettings.Margins.Left) / 100, 2).ToString("0.00")
        ' Margins are in hundredths of an inch, so 75 shows as "0.75".
        txtRight.Text = Math.Round(Convert.ToDouble(PrinterSettings.DefaultPageSettings.Margins.Right) / 100, 2).ToString("0.00")
        txtTop.Text = Math.Round(Convert.ToDouble(PrinterSettings.DefaultPageSettings.Margins.Top) / 100, 2).ToString("0.00")
        txtBottom.Text = Math.Round(Convert.ToDouble(PrinterSettings.DefaultPageSettings.Margins.Bottom) / 100, 2).ToString("0.00")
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

        Me.PrinterSettings.DefaultPageSettings.PaperSize = CType(cboSize.SelectedItem, PaperSize)
        Me.PrinterSettings.DefaultPageSettings.PaperSource = CType(cboSource.SelectedItem, PaperSource)
        ' Loading always checks exactly one orientation button, so IsChecked has a value here.
        Me.PrinterSettings.DefaultPageSettings.Landscape = rbLandscape.IsChecked.Value

        ' Save margins
        Me.PrinterSettings.DefaultPageSettings.Margins.Left = Convert.ToInt32(leftMargin * 100)
        Me.PrinterSettings.DefaultPageSettings.Margins.Right = Convert.ToInt32(rightMargin * 100)
        Me.PrinterSettings.DefaultPageSettings.Margins.Top = Convert.ToInt32(topMargin * 100)
        Me.PrinterSettings.DefaultPageSettings.Margins.Bottom = Convert.ToInt32(bottomMargin * 100)

        Close()
    End Sub

End Class
