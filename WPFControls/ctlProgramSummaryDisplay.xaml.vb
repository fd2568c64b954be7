' Shows a motor program's volts, horsepower, product type, part number and notes, and prints or
' previews its label. Callers set the properties first and then call DisplaySummary, which copies
' them into the text boxes and enables the preview button only when there is label data. Two label
' formats are supported: an encoded report definition in Label, printed through LabelInfo, and the
' LegacyLabel string array, printed through PrintLabel_2P3. Lbl1 to Lbl6 and TransactionInfo
' supply extra text to either path, and the preview button picks the path with the same emptiness
' checks that DisplaySummary uses.
Imports ECM_Objects
Imports System.Windows.Forms

Public Class ctlProgramSummaryDisplay

#Region "Variable Declarations"

    'NOTE: this control does not throw exceptions
    Private m_MPT As String
    Private m_Volts As String
    Private m_HP As String
    Private m_Notes As String
    Private m_Part As String
    Private m_Label As LabelInfo
    Private m_LabelDef As String
    ''' <summary>
    ''' Four elements, indexes 0 to 3, all Nothing until assigned; VB string comparison treats
    ''' Nothing as equal to String.Empty, so unset entries count as empty in the checks below.
    ''' </summary>
    Private m_LegacyLabel(3) As String
    Private m_printer As String

    'New way to handle 3 labels
    Private m_Lbl1 As String = String.Empty
    Private m_Lbl2 As String = String.Empty
    Private m_Lbl3 As String = String.Empty
    Private m_Lbl4 As String = String.Empty
    Private m_Lbl5 As String = String.Empty
    Private m_Lbl6 As String = String.Empty
    Private m_TransactionInfo As String = String.Empty

#End Region

#Region "Accessors and Mutators"
    'New way to handle 3 labels
    Public Property Lbl1() As String
        Get
            Return m_Lbl1
        End Get
        Set(ByVal Value As String)
            m_Lbl1 = Value
        End Set
    End Property
    Public Property Lbl2() As String
        Get
            Return m_Lbl2
        End Get
        Set(ByVal Value As String)
            m_Lbl2 = Value
        End Set
    End Property
    Public Property Lbl3() As String
        Get
            Return m_Lbl3
        End Get
        Set(ByVal Value As String)
            m_Lbl3 = Value
        End Set
    End Property
    Public Property Lbl4() As String
        Get
            Return m_Lbl4
        End Get
        Set(ByVal Value As String)
            m_Lbl4 = Value
        End Set
    End Property
    Public Property Lbl5() As String
        Get
            Return m_Lbl5
        End Get
        Set(ByVal Value As String)
            m_Lbl5 = Value
        End Set
    End Property
    Public Property Lbl6() As String
        Get
            Return m_Lbl6
        End Get
        Set(ByVal Value As String)
            m_Lbl6 = Value
        End Set
    End Property
    Public Property TransactionInfo() As String
        Get
            Return m_TransactionInfo
        End Get
        Set(ByVal Value As String)
            m_TransactionInfo = Value
        End Set
    End Property
    Public Property Label() As String
        Get
            Return m_LabelDef
        End Get
        Set(ByVal Value As String)
            m_LabelDef = Value
        End Set
    End Property

    Public Property LegacyLabel() As String()
        Get
            Return m_LegacyLabel
        End Get
        Set(ByVal Value As String())
            m_LegacyLabel = Value
        End Set
    End Property

    Public Property PartNumber() As String
        Get
            Return m_Part
        End Get
        Set(ByVal Value As String)
            m_Part = Value
        End Set
    End Property
    Public Property MotorProductType() As String
        Get
            Return m_MPT
        End Get
        Set(ByVal Value As String)
            m_MPT = Value
        End Set
    End Property
    Public Property MotorVolts() As String
        Get
            Return m_Volts
        End Get
        Set(ByVal Value As String)
            m_Volts = Value
        End Set
    End Property
    Public Property MotorHP() As String
        Get
            Return m_HP
        End Get
        Set(ByVal Value As String)
            m_HP = Value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return m_Notes
        End Get
        Set(ByVal value As String)
            m_Notes = value
        End Set
    End Property
    Public Property PrinterName() As String
        Get
            Return m_printer
        End Get
        Set(ByVal value As String)
            m_printer = value
        End Set
    End Property

#End Region

#Region "Printing Subs"
    Private Sub btnPreviewLabel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnPreviewLabel.Click
        ' The encoded definition wins whenever it is non-empty; the legacy array is only consulted
        ' when Label is empty or Nothing.
        If Label <> String.Empty Then
            PrintLabel(Label, True, 1, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, TransactionInfo)
        Else
            Dim bNulls As Boolean = True
            For Each lbl As String In LegacyLabel
                If lbl <> String.Empty Then
                    bNulls = False
                    Exit For
                End If
            Next
            ' If every legacy entry is empty or Nothing, nothing is printed. DisplaySummary
            ' disables the button in that case.
            If bNulls = False Then PrintLabel_2P3(LegacyLabel, True, 1)
        End If
    End Sub

    ''' <summary>
    ''' The button state must follow the same rule as the click handler, so that an enabled button
    ''' always has something to print.
    ''' </summary>
    Public Sub DisplaySummary()
        txtVolts.Text = MotorVolts
        txtHP.Text = MotorHP
        txtMPT.Text = MotorProductType
        txtPart.Text = PartNumber
        txtNotes.Text = Notes
        If Label <> String.Empty Then
            btnPreviewLabel.IsEnabled = True
        Else
            Dim bNulls As Boolean = True
            For Each lbl As String In LegacyLabel
                If lbl <> String.Empty Then
                    bNulls = False
                    Exit For
                End If
            Next
            If bNulls = False Then
                btnPreviewLabel.IsEnabled = True
            Else
                btnPreviewLabel.IsEnabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the displayed text is cleared; the stored properties keep their values, so a later
    ''' DisplaySummary shows them again.
    ''' </summary>
    Public Sub ClearSummary()
        txtVolts.Text = ""
        txtHP.Text = ""
        txtMPT.Text = ""
        txtPart.Text = ""
        txtNotes.Text = ""
        btnPreviewLabel.IsEnabled = False
    End Sub

    Public Sub PrintLabel(ByVal Label As String, Optional ByVal preview As Boolean = False, Optional ByVal copies As Integer = 1, Optional ByVal Lbl1 As String = "", Optional ByVal Lbl2 As String = "", Optional ByVal Lbl3 As String = "", Optional ByVal Lbl4 As String = "", Optional ByVal Lbl5 As String = "", Optional ByVal Lbl6 As String = "", Optional ByVal TransactionInfo As String = "")

        m_Label = New LabelInfo(True)
        m_Label.EncodedReportDefinition = Label

        Dim frm As New RegalBeloit.Reports.ReportPrinter

        ' Any single non-empty override selects the parameterised CalcValuesTable. For example,
        ' only TransactionInfo = "T1" still passes all seven values, with the rest as "".
        If Lbl1 <> "" Or Lbl2 <> "" Or Lbl3 <> "" Or Lbl4 <> "" Or Lbl5 <> "" Or Lbl6 <> "" Or TransactionInfo <> "" Then
            frm.PrintReport(m_Label.ReportDefinition, m_Label.CalcValuesTable(Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, TransactionInfo), preview, copies, PrinterName, False, False, True)
        Else
            frm.PrintReport(m_Label.ReportDefinition, m_Label.CalcValuesTable, preview, copies, PrinterName, False, False, True)
        End If

    End Sub

    Public Sub PrintLabel_2P3(ByVal Label() As String, Optional ByVal preview As Boolean = False, Optional ByVal copies As Integer = 1)
        Dim frm As New RegalBeloit.Reports.ReportPrinter

        For Each lbl As String In Label
            ' Skips unset array slots, so a four-element array with two filled entries yields two
            ' substituted strings.
            If lbl Is Nothing Then Continue For
            Dim i As String = lbl
            ' Each placeholder is replaced by the control's stored property, not by a parameter of
            ' this method.
            i = i.Replace("<TransactionInfo>", TransactionInfo)
            i = i.Replace("<TextFromFile1>", Lbl1)
            i = i.Replace("<TextFromFile2>", Lbl2)
            i = i.Replace("<TextFromFile3>", Lbl3)
            i = i.Replace("<TextFromFile4>", Lbl4)
            i = i.Replace("<TextFromFile5>", Lbl5)
            i = i.Replace("<TextFromFile6>", Lbl6)

            ' The passed array is rewritten in place at the first index holding an equal string.
            ' When called from the preview button, this means LegacyLabel itself keeps the
            ' substituted text, and later calls find no placeholders left to replace.
            Label(System.Array.IndexOf(Label, lbl)) = i

        Next
        frm.PrintReport_2P3(preview, Label, copies, PrinterName, False)

    End Sub

#End Region

End Class
