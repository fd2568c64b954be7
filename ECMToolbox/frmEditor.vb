Imports CrystalDecisions.CrystalReports.Engine
Imports Controls_Configuration
Imports ECM_Objects

''' <summary>
''' The program editor: one motor program of an application, edited on the product's
''' configuration screen (tab "tabConfigure"). frmMain saves the program itself.
''' </summary>
Public Class frmEditor

    ''' <summary>
    ''' frmMain's MenuStart finds these screens on the Configure tab by these names; the other
    ''' screens keep the name their designer gives them.
    ''' </summary>
    Private Shared ReadOnly ConfigurationControlNames As New Dictionary(Of Type, String) From {
        {GetType(Customer_Configuration_X13), "Customer_Configuration2"},
        {GetType(Customer_Configuration_CR59_ICE), "Customer_Configuration3"},
        {GetType(Customer_Configuration_Xterior), "Customer_Configuration5"},
        {GetType(Customer_Configuration_CR142_Lorrovex), "Customer_Configuration8"},
        {GetType(Customer_Configuration_CR59_Lorrovex), "Customer_Configuration9"}}

    Private m_App As ECM_Application
    Private m_Model As ECM_Model
    Private m_ConfigurationControl As CustomerConfigurationBase

    ''' <summary>A new, empty program of the product type. The caller sets ECMApplication.</summary>
    Public Sub New(ByVal productType As UserMemory.ProductTypes)
        Me.New(New ECM_Application(""), ECM_Objects.Globals.NewModel(productType, ""), False)
    End Sub

    ''' <summary>
    ''' With save, the application is written at once (the imports open programs that are not on
    ''' disk yet). A screen that cannot show the program throws FeatureNotSupportedException.
    ''' </summary>
    Public Sub New(ByVal app As ECM_Application, ByVal mdl As ECM_Model, ByVal save As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_App = app
        m_Model = mdl
        ' Products without a configuration screen get an empty Configure tab.
        m_ConfigurationControl = CustomerConfigurationBase.CreateConfigurationControl(mdl.EE, Globals.App, mdl)
        If Not m_ConfigurationControl Is Nothing Then
            If ConfigurationControlNames.ContainsKey(m_ConfigurationControl.GetType) Then
                m_ConfigurationControl.Name = ConfigurationControlNames(m_ConfigurationControl.GetType)
            End If
            m_ConfigurationControl.Dock = DockStyle.Fill
            tabConfigure.Controls.Add(m_ConfigurationControl)
        End If

        If save Then
            Dim mfc As New ECM_ModelFileCompiler
            mfc.SaveModel(app, mdl, "")
        End If

    End Sub

    Public ReadOnly Property Model() As ECM_Model
        Get
            Return m_Model
        End Get
    End Property

    Public Property ECMApplication() As ECM_Application
        Get
            Return m_App
        End Get
        Set(ByVal value As ECM_Application)
            m_App = value
        End Set
    End Property

    ''' <summary>Set for a new program: the screens that have one start from a blank memory map.</summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            If TypeOf m_ConfigurationControl Is Customer_Configuration_Xterior Then
                CType(m_ConfigurationControl, Customer_Configuration_Xterior).BlankMap = value
            ElseIf TypeOf m_ConfigurationControl Is Customer_Configuration_CR142_ICE Then
                CType(m_ConfigurationControl, Customer_Configuration_CR142_ICE).BlankMap = value
            ElseIf TypeOf m_ConfigurationControl Is Customer_Configuration_CR142_Lorrovex Then
                CType(m_ConfigurationControl, Customer_Configuration_CR142_Lorrovex).BlankMap = value
            ElseIf TypeOf m_ConfigurationControl Is Customer_Configuration_CR59_ICE Then
                CType(m_ConfigurationControl, Customer_Configuration_CR59_ICE).BlankMap = value
            ElseIf TypeOf m_ConfigurationControl Is Customer_Configuration_CR59_Lorrovex Then
                CType(m_ConfigurationControl, Customer_Configuration_CR59_Lorrovex).BlankMap = value
            ElseIf TypeOf m_ConfigurationControl Is Customer_Configuration_FENVOVEL Then
                CType(m_ConfigurationControl, Customer_Configuration_FENVOVEL).BlankMap = value
            End If
        End Set
    End Property

    Private Sub frmEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateLabel()
    End Sub

    ''' <summary>Shows the application and program names (both may change before a save) in the title bar.</summary>
    Public Sub UpdateLabel()
        Me.Text = m_App.Info.AppName & " - " & m_Model.MdlName
    End Sub

#Region " Motor "

    ''' <summary>Replaces the program with the one in the connected motor and shows it.</summary>
    Public Sub ReadFromMotor()
        If TransferMemory(m_Model.EE, False) AndAlso Not m_ConfigurationControl Is Nothing Then
            m_ConfigurationControl.EE = m_Model.EE
        End If
    End Sub

    Public Sub WriteToMotor()
        TransferMemory(m_Model.EE, True)
    End Sub

    ''' <summary>
    ''' Reads the connected motor's memory into EE, or writes EE into it, through the programming
    ''' interface module. The motor must be of the program's product type. Failures are shown.
    ''' </summary>
    Friend Shared Function TransferMemory(ByVal EE As UserMemory, ByVal write As Boolean) As Boolean
        Dim errorMessage As String = ""
        Dim motorType As UserMemory.ProductTypes
        Dim done As Boolean = False

        With Globals.App.ComPort
            .ClearErrorMessage()
            .ConnectToPI(True)
            If Not .Connected Then
                errorMessage = "Unable to establish communications with the Programming Interface Module." & ControlChars.Lf & .ErrorMessage
            Else
                .DetermineMPT(motorType, 0, 0, True)
                If motorType <> EE.MotorProductType Then
                    errorMessage = "The connected motor is not of this program's motor type." & ControlChars.Lf & .ErrorMessage
                ElseIf write Then
                    done = .WriteUserMemory(EE, 0, 0, EE.UserMemoryBytesToReadWrite)
                    errorMessage = .ErrorMessage
                Else
                    done = .ReadUserMemory(EE, errorMessage)
                End If
            End If
            .Disconnect(False)
        End With

        If Not done Then
            MessageBox.Show(errorMessage, If(write, "Write To Motor", "Read From Motor"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf write Then
            MessageBox.Show("The program was written to the motor.", "Write To Motor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return done
    End Function

#End Region

#Region " Unsaved changes "

    ''' <summary>
    ''' Before an upload: if the program differs from its saved file, asks whether to save it
    ''' first. True when the upload may go on (saved, or the user goes on without saving).
    ''' </summary>
    Public Function CheckForUnsavedFiles() As Boolean
        If Not HasUnsavedChanges() Then
            Return True
        End If
        Select Case MessageBox.Show("The motor program '" & m_Model.MdlName & "' of application '" & m_App.Info.AppName & _
                                    "' has changes that are not saved." & vbCrLf & "Save them before the upload?", _
                                    "Unsaved Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                ' Saved the way File > Save does it, with its checks; a refused save stops the upload.
                Me.Activate()
                MainForm.mnuFileSave_Click(Me, EventArgs.Empty)
                Return Not HasUnsavedChanges()
            Case Windows.Forms.DialogResult.No
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>True when the application file is missing or holds another image for this program.</summary>
    Private Function HasUnsavedChanges() As Boolean
        If Not IO.File.Exists(m_App.Info.FileSpec) Then
            Return True
        End If
        Dim saved As New ECM_Application("")
        saved.Load(m_App.Info.FileSpec, "")
        For Each mdl As ECM_Model In saved.Models
            If mdl.MdlName = m_Model.MdlName Then
                Return Not mdl.EE.vEE.SequenceEqual(m_Model.EE.vEE)
            End If
        Next
        Return True
    End Function

#End Region

#Region " Printing "

    Public Sub PrintConfiguration()
        PrintModelConfiguration(m_App, m_Model)
    End Sub

    ''' <summary>
    ''' Shows the program's configuration report in the report viewer: the product family's own
    ''' report where this program has one, otherwise the general motor report of the mapped parameters.
    ''' </summary>
    Friend Shared Sub PrintModelConfiguration(ByVal app As ECM_Application, ByVal mdl As ECM_Model)
        Dim ee As UserMemory = mdl.EE

        If TypeOf ee Is UserMemory5P0 Then
            Dim ee5P0 As UserMemory5P0 = CType(ee, UserMemory5P0)
            Dim ds As New xsd5P0_Config
            ds.Header5P0.AddHeader5P0Row(ee5P0)
            ds.Tables5P0.AddTables5P0Row(ee5P0)
            ds.Multipliers5P0.AddMultipliers5P0Row(ee5P0)
            ds.AdjustFactors5P0.AddAdjustFactors5P0Row(ee5P0)
            ds.Profiles5p0.AddProfiles5p0Row(ee5P0)
            FillReportHeader(ds.Header5P0(0), app, mdl)
            ShowReport(New rpt5P0_Config, ds)
            ShowReport(New rpt5P0_Profiles, ds)

        ElseIf TypeOf ee Is UserMemory_MPT_28 Then
            Dim ds As New xsdMPT28_Config
            ds.ConfigFields.AddConfigFieldsRow(CType(ee, UserMemory_MPT_28))
            Dim rpt As New rptMPT28_Config
            ShowTapReport(rpt, rpt.SectionDetails, ds, ds.ConfigFields(0), app, mdl)

        ElseIf TypeOf ee Is UserMemoryX13 Then
            ' The endura and endura Pro images are X13 images with reports of their own.
            Dim ds As New xsdX13_Config
            ds.ConfigFields.AddConfigFieldsRow(CType(ee, UserMemoryX13))
            If TypeOf ee Is UserMemoryEnduraPro Then
                Dim rpt As New rptEnduraPro_Config
                ShowTapReport(rpt, rpt.SectionDetails, ds, ds.ConfigFields(0), app, mdl)
            ElseIf TypeOf ee Is UserMemoryEndura Then
                Dim rpt As New rptEndura_Config
                ShowTapReport(rpt, rpt.SectionDetails, ds, ds.ConfigFields(0), app, mdl)
            Else
                Dim rpt As New rptX13_Config
                ShowTapReport(rpt, rpt.SectionDetails, ds, ds.ConfigFields(0), app, mdl)
            End If

        Else
            Dim names As Dictionary(Of UserMemory.ProductTypes, String) = GetProductFriendlyNames()
            Dim motorName As String = If(names.ContainsKey(mdl.MotorProductType), names(mdl.MotorProductType), mdl.MotorProductType.ToString)
            CrystalHelper.RunMotorConfigReport(motorName, ApplicationProgramStatus(app, mdl), app.Info.Notes, mdl.Notes, MotorInfoTable(ee))
        End If
    End Sub

    Private Shared Function ApplicationProgramStatus(ByVal app As ECM_Application, ByVal mdl As ECM_Model) As String
        Return String.Format("Application: {0}   Program: {1}   Status: {2}", app.Info.AppName, mdl.MdlName, mdl.PublicationStatus)
    End Function

    ''' <summary>The Fill of each report row leaves the application and note columns to the caller.</summary>
    Private Shared Sub FillReportHeader(ByVal row As DataRow, ByVal app As ECM_Application, ByVal mdl As ECM_Model)
        row("txtApplication") = ApplicationProgramStatus(app, mdl)
        row("txtAppNotes") = app.Info.Notes
        row("txtProgramNotes") = mdl.Notes
    End Sub

    ''' <summary>The tap reports show the tap rows the operating mode and the input and output types use.</summary>
    Private Shared Sub ShowTapReport(ByVal rpt As ReportDocument, ByVal details As Section, ByVal ds As DataSet, ByVal row As DataRow, _
                                     ByVal app As ECM_Application, ByVal mdl As ECM_Model)
        FillReportHeader(row, app, mdl)
        CrystalHelper.SetFieldsVisible(details, mdl.EE.OpMode, CStr(row("txtInputType")), CStr(row("txtOutputType")))
        ShowReport(rpt, ds)
    End Sub

    Private Shared Sub ShowReport(ByVal rpt As ReportDocument, ByVal ds As DataSet)
        Dim frmView As New frmCrystalRptViewer
        rpt.SetDataSource(ds)
        frmView.CrystalReportViewer1.ReportSource = rpt
        frmView.Show()
    End Sub

    ''' <summary>Parameter, description and value of each parameter the memory map shows (GUI_Lab "Y").</summary>
    Private Shared Function MotorInfoTable(ByVal ee As UserMemory) As DataTable
        Dim dt As New DataTable("MotorInfo")
        dt.Columns.Add("Parameter")
        dt.Columns.Add("Description")
        dt.Columns.Add("Value")
        For Each dr As DataRow In ee.EEMap.EETable.Rows
            If Not dr.IsNull("GUI_Lab") AndAlso CStr(dr("GUI_Lab")) = "Y" Then
                Dim offset As Integer = CInt(dr("Offset_Dec"))
                Dim value As Object
                Select Case CStr(dr("Parameter_Size"))
                    Case "W"
                        value = ee.WordValueAt(offset)
                    Case "L"
                        value = ee.LongWordValueAt(offset)
                    Case "A"
                        value = System.Text.Encoding.ASCII.GetString(ee.vEE, offset, ee.EEMap(CStr(dr("Parameter"))).Width).TrimEnd(Chr(0))
                    Case Else
                        value = ee.ByteValueAt(offset)
                End Select
                dt.Rows.Add(dr("Parameter"), dr("Parameter_Description"), value)
            End If
        Next
        Return dt
    End Function

#End Region

End Class
