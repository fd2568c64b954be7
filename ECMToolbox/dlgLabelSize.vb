''' <summary>
''' Asks the user for a label width and height in inches, pre-filled from the configured printer's
''' default paper size. The constructor puts the longer paper side in the width box. The Validated
''' handlers replace zero or unparseable entries. The read-only properties parse the boxes when the
''' caller reads them after the dialog closes.
''' </summary>
Public Class dlgLabelSize

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call
        Try
            ' PaperSize is in hundredths of an inch. A 550 by 150 paper fills width 5.5 and height
            ' 1.5, and a portrait 150 by 550 paper gives the same result.
            Dim pd As New Printing.PrintDocument
            pd.DefaultPageSettings.PrinterSettings.PrinterName = ECM_Toolbox.Globals.Settings.PRINTER
            If pd.DefaultPageSettings.PaperSize.Height > pd.DefaultPageSettings.PaperSize.Width Then
                txtHeight.Text = pd.DefaultPageSettings.PaperSize.Width / 100
                txtWidth.Text = pd.DefaultPageSettings.PaperSize.Height / 100
            Else
                txtWidth.Text = pd.DefaultPageSettings.PaperSize.Width / 100
                txtHeight.Text = pd.DefaultPageSettings.PaperSize.Height / 100
            End If
        Catch ex As Exception
            txtWidth.Text = "5.5"
            txtHeight.Text = "1.5"
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub txtWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.Validated
        Try
            If Convert.ToDouble(Me.txtWidth.Text) = 0 Then

                Throw New Exception

            End If
        Catch ex As Exception
            ' Resets to the longer side of the paper in inches, as the constructor does.
            txtWidth.Text = LabelPaperSide(True, 5.5)
        End Try

    End Sub

    Private Sub txtHeight_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.Validated
        Try
            If Convert.ToDouble(Me.txtHeight.Text) = 0 Then

                Throw New Exception

            End If
        Catch ex As Exception
            ' Resets to the paper's Height in inches as reported, without the orientation check
            ' the constructor uses, or to 1.5 if the printer lookup fails.
            Try
                Dim pd As New Printing.PrintDocument
                pd.DefaultPageSettings.PrinterSettings.PrinterName = ECM_Toolbox.Globals.Settings.PRINTER
                txtHeight.Text = pd.DefaultPageSettings.PaperSize.Height / 100
            Catch ex2 As Exception
                txtHeight.Text = "1.5"
            End Try
        End Try
    End Sub


    Public ReadOnly Property LabelWidth() As Double
        Get
            Return Convert.ToDouble(Me.txtWidth.Text)
        End Get
    End Property


    Public ReadOnly Property LabelHeight() As Double
        Get
            Return Convert.ToDouble(Me.txtHeight.Text)
        End Get
    End Property
End Class
