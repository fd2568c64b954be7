Imports ECM_Objects

Namespace Global.Ctl_Label_Editor

    ''' <summary>
    ''' The label editor of a program: the report designer (reportDesignerCtl) showing the label in
    ''' Label_Info, the factory or the distributor label. Before a design is loaded the host is
    ''' asked for the printer and whether printing starts at the margins.
    ''' </summary>
    Public Class LabelEditor
        Inherits System.Windows.Controls.UserControl

        Public ReadOnly reportDesignerCtl As New WPF_Controls.LabelEditor

        Public Property App As ECM_Toolbox_Application.ECMApplication
        Public Property EE As UserMemory
        Public Property Label_Info As LabelInfo

        Public Event GetPrinterName(ByRef printerName As String)
        Public Event GetPrintOriginAtMargins(ByRef printOriginAtMargins As Boolean)

        Public Sub New()
            Content = reportDesignerCtl
        End Sub

        Public Sub LoadLabelDesign()
            With reportDesignerCtl
                .LabelType = If(Label_Info.Distributor, WPF_Controls.LabelEditor.Label_Type.Distributor, WPF_Controls.LabelEditor.Label_Type.Factory)
                .tc.SelectedItem = If(Label_Info.Distributor, .tiDistributor, .tiFactory)
                .ReportXmlDefinition = Label_Info.ReportDefinition
                .LoadReport()
                Dim printerName As String = String.Empty
                Dim originAtMargins As Boolean = False
                RaiseEvent GetPrinterName(printerName)
                RaiseEvent GetPrintOriginAtMargins(originAtMargins)
                If Not String.IsNullOrEmpty(printerName) Then .ReportEditor1.PrintDocument1.PrinterSettings.PrinterName = printerName
                .ReportEditor1.PrintDocument1.OriginAtMargins = originAtMargins
            End With
        End Sub

        Public Sub DisableInteraction()
            reportDesignerCtl.DisableInteraction()
        End Sub

    End Class

End Namespace
