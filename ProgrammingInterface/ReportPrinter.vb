Imports System.Drawing
Imports System.Drawing.Printing

Namespace Global.RegalBeloit.Reports

    ''' <summary>
    ''' Prints a program's label: a label definition with its calculated values, or the lines of a
    ''' 2P3 label, on the named printer (empty name: the default printer), shown first when preview
    ''' is set.
    ''' </summary>
    Public Class ReportPrinter

        ''' <summary>
        ''' Flattens the table row by row into one "Column: value" line per cell. Example: columns A
        ''' and B with two rows give four lines, A, B, A, B. The reportDefinition and
        ''' showPrintDialog arguments play no part in the output.
        ''' </summary>
        Public Sub PrintReport(ByVal reportDefinition As String, ByVal values As DataTable, ByVal preview As Boolean, ByVal copies As Integer, ByVal printerName As String, ByVal landscape As Boolean, ByVal showPrintDialog As Boolean, ByVal originAtMargins As Boolean)
            Dim lines As New List(Of String)
            For Each row As DataRow In values.Rows
                For Each column As DataColumn In values.Columns
                    lines.Add(column.ColumnName & ": " & row(column).ToString())
                Next
            Next
            Print(lines, preview, copies, printerName, landscape, originAtMargins)
        End Sub

        ''' <summary>
        ''' Null and empty label lines are dropped before printing, and the origin is always placed
        ''' at the margins.
        ''' </summary>
        Public Sub PrintReport_2P3(ByVal preview As Boolean, ByVal labelDefinition() As String, ByVal copies As Integer, ByVal printerName As String, ByVal landscape As Boolean)
            Print(labelDefinition.Where(Function(l) Not String.IsNullOrEmpty(l)).ToList(), preview, copies, printerName, landscape, True)
        End Sub

        Private Sub Print(ByVal lines As List(Of String), ByVal preview As Boolean, ByVal copies As Integer, ByVal printerName As String, ByVal landscape As Boolean, ByVal originAtMargins As Boolean)
            Using doc As New PrintDocument()
                ' An empty name leaves the document on the system default printer.
                If printerName <> String.Empty Then doc.PrinterSettings.PrinterName = printerName
                ' CShort throws OverflowException for copy counts above 32767.
                doc.PrinterSettings.Copies = CShort(copies)
                doc.DefaultPageSettings.Landscape = landscape
                doc.OriginAtMargins = originAtMargins
                ' Every line is drawn on one page. HasMorePages is never set, so printing ends
                ' after this page.
                AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                              Using font As New Font("Tahoma", 10)
                                                  ' With OriginAtMargins set, y = 0 is the top margin.
                                                  ' Otherwise it is the top of the printable area.
                                                  Dim y As Single = 0
                                                  For Each line As String In lines
                                                      e.Graphics.DrawString(line, font, Brushes.Black, 0, y)
                                                      y += font.GetHeight(e.Graphics)
                                                  Next
                                              End Using
                                          End Sub
                ' The preview dialog prints only if the user asks it to. The Using block disposes
                ' the document once either path returns.
                If preview Then
                    Using dlg As New System.Windows.Forms.PrintPreviewDialog With {.Document = doc}
                        dlg.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
            End Using
        End Sub

    End Class

End Namespace
