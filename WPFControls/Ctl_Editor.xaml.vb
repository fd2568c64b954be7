' Hosts a tabbed editor for one UserMemory object. The constructor picks one of three
' customer-configuration views by motor product type and shows lab and byte-editor tabs only for
' internal, non-leapfrog use. Initialize must run after construction and after ApplicationPath and
' MotorTypeDictionary are set. Memory changes from child views are pushed to the sibling editors
' and re-raised as MemoryChanged. Copy, paste, import and export act on LabelEditor1 when the
' first tab of _tabControl is selected and on LabelEditorDist otherwise, and print queries are
' forwarded to the host through ByRef events.
Imports System.Windows
Imports Controls_Configuration
Imports ECM_Objects

<CLSCompliant(True)> _
Partial Public Class Ctl_Editor
    ''' <summary>
    ''' Re-raised with the same memory object whenever a configuration view or the lab configuration
    ''' reports a change, after the sibling editors have been updated.
    ''' </summary>
    Public Event MemoryChanged(ByVal EE As UserMemory)
    ''' <summary>
    ''' Carries the XML definition of the label in whichever label editor matches the selected tab;
    ''' what happens to the text is up to the handler.
    ''' </summary>
    Public Event CopyEvent(ByVal Text As String)
    ''' <summary>
    ''' Passes this control so the handler can supply text by calling Paste.
    ''' </summary>
    Public Event PasteEvent(ByVal sender As Ctl_Editor)
    ''' <summary>
    ''' ByRef so a handler's assigned value flows back through LabelEditor_GetPrinterName to the
    ''' label editor that asked.
    ''' </summary>
    Public Event GetPrinterName(ByRef printerName As String)
    Public Event GetPrintOriginAtMargins(ByRef printOriginAtMargins As Boolean)
    ''' <summary>
    ''' At most one of these three fields is created, matching EE.MotorProductType in the
    ''' constructor, and the others stay Nothing; only the 42fr and MPT29 views are wired to
    ''' OnMemoryChanged.
    ''' </summary>
    Private WithEvents _CustomerConfiguration42fr As Customer_Configuration_42fr = Nothing
    Private WithEvents _CustomerConfiguration_MPT29 As Customer_Configuration_MPT_29 = Nothing
    Private WithEvents _CustomerConfigurationLeapfrog As Customer_Configuration_Leapfrog = Nothing
    Private m_EE As UserMemory
    ''' <summary>
    ''' Both report-definition fields are filled only by InitSave and stay Nothing until it runs.
    ''' </summary>
    Private distReportDef As String
    Private factReportDef As String
    ''' <summary>
    ''' Indexed by product type in Initialize, so it must be set first and hold an entry for the
    ''' memory's type.
    ''' </summary>
    Private m_AllMPTs As MotorProductTypes
    ''' <summary>
    ''' Used as a folder prefix without a trailing separator, because Initialize appends "\" itself.
    ''' </summary>
    Private m_ApplicationPath As String
    Public Property MotorTypeDictionary() As MotorProductTypes
        Get
            Return m_AllMPTs
        End Get
        Set(ByVal value As MotorProductTypes)
            m_AllMPTs = value
        End Set
    End Property

    Public Property ApplicationPath() As String
        Get
            Return m_ApplicationPath
        End Get
        Set(ByVal value As String)
            m_ApplicationPath = value
        End Set
    End Property

    Public ReadOnly Property DistributorReportDefinition() As String
        Get
            Return distReportDef
        End Get
    End Property
    Public ReadOnly Property FactoryReportDefinition() As String
        Get
            Return factReportDef
        End Get
    End Property
    Public Sub New(ByVal EE As UserMemory, ByVal app As ECM_Toolbox_Application.ECMApplication)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_EE = EE
        ' A product type matching no case leaves tabConfigure's content unchanged and all three
        ' configuration fields Nothing.
        Select Case EE.MotorProductType
            Case UserMemory.ProductTypes.caps1
                ' The CType cast needs EE to actually be a UserMemory42fr; otherwise an
                ' InvalidCastException ends construction.
                _CustomerConfiguration42fr = New Customer_Configuration_42fr(CType(EE, UserMemory42fr), app)
                Me.tabConfigure.Content = _CustomerConfiguration42fr
                ' ZALVOLORUser follows app.ForInternalUse() for the 42fr and MPT29 views; the
                ' leapfrog view is not given this flag.
                _CustomerConfiguration42fr.ViewModel.ZALVOLORUser = app.ForInternalUse()
                Exit Select
            Case UserMemory.ProductTypes.leapfrog
                'use Leapfrog
                _CustomerConfigurationLeapfrog = New Customer_Configuration_Leapfrog(CType(EE, UserMemoryLeapfrog), app)
                Me.tabConfigure.Content = _CustomerConfigurationLeapfrog
                Exit Select
            Case UserMemory.ProductTypes.MBT_MPT29
                _CustomerConfiguration_MPT29 = New Customer_Configuration_MPT_29(CType(EE, UserMemory_MPT_29), app)
                _CustomerConfiguration_MPT29.ViewModel.ZALVOLORUser = app.ForInternalUse()
                Me.tabConfigure.Content = _CustomerConfiguration_MPT29
        End Select

        ' Lab and byte tabs appear only for internal use with a non-leapfrog type, and only in
        ' that branch do _labConfiguration and _memoryEditor receive EE here.
        If Not app.ForInternalUse() OrElse EE.MotorProductType = UserMemory.ProductTypes.leapfrog Then
            Me.tabLabEditor.Visibility = System.Windows.Visibility.Collapsed
            Me.tabByteEditor.Visibility = System.Windows.Visibility.Collapsed
        Else
            _labConfiguration.EE = EE
            _memoryEditor.EE = EE
            Me.tabLabEditor.Visibility = System.Windows.Visibility.Visible
            Me.tabByteEditor.Visibility = System.Windows.Visibility.Visible
        End If

        ' The two archive tabs are collapsed in every case.
        Me.tabBlaKBoxArchiveEditor.Visibility = System.Windows.Visibility.Collapsed
        Me.tabBlaKBoxArchiveFormatter.Visibility = System.Windows.Visibility.Collapsed

    End Sub

    ''' <summary>
    ''' The setter relies on the configuration view for the new memory's type having been created in
    ''' the constructor, since it dereferences that field without a check. Both label editors always
    ''' receive the new memory.
    ''' </summary>
    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            m_EE = value
            Select Case m_EE.MotorProductType
                Case UserMemory.ProductTypes.caps1
                    _CustomerConfiguration42fr.ViewModel.EE = CType(EE, UserMemory42fr)
                    _labConfiguration.EE = EE
                    _memoryEditor.EE = EE
                    Exit Select
                Case UserMemory.ProductTypes.leapfrog
                    'use Leapfrog
                    _CustomerConfigurationLeapfrog.ViewModel.EE = CType(EE, UserMemoryLeapfrog)
                    Exit Select
                Case UserMemory.ProductTypes.MBT_MPT29
                    _CustomerConfiguration_MPT29.ViewModel.EE = CType(EE, UserMemory_MPT_29)
                    _labConfiguration.EE = EE
                    _memoryEditor.EE = EE
            End Select
            Me.LabelEditor1.EE = EE
            Me.LabelEditorDist.EE = EE
        End Set
    End Property

    ''' <summary>
    ''' Empty or Nothing text is ignored.
    ''' </summary>
    Public Sub Paste(ByVal Text As String)
        If Not String.IsNullOrEmpty(Text) Then
            If _tabControl.SelectedIndex = 0 Then
                If Me.LabelEditor1.Label_Info Is Nothing Then
                    ' A missing Label_Info is created with False for LabelEditor1 and True for
                    ' LabelEditorDist, the same choice btnImport_Click makes.
                    Me.LabelEditor1.Label_Info = New LabelInfo(False)
                End If
                Me.LabelEditor1.Label_Info.ReportDefinition = Text
                ' LoadLabelDesign must run after ReportDefinition is set so the editor loads the
                ' new text.
                Me.LabelEditor1.LoadLabelDesign()
                Me.LabelEditor1.reportDesignerCtl.ReportEditor1.RefreshCanvas()
            Else
                If Me.LabelEditorDist.Label_Info Is Nothing Then
                    Me.LabelEditorDist.Label_Info = New LabelInfo(True)
                End If
                Me.LabelEditorDist.Label_Info.ReportDefinition = Text
                Me.LabelEditorDist.LoadLabelDesign()
                ' Only the LabelEditorDist path converts 'FromFile' content; the call returning
                ' True means something was converted, so the user is told.
                If Me.LabelEditorDist.reportDesignerCtl.ReportEditor1.FromFileContentToFixed() Then
                    MessageBox.Show("All text, image, and bar code objects that were previously " & vbCrLf &
                                    "'FromFile' content have been changed to 'Fixed'.", "Content Type Change...", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The parameter m_EE shadows the field: both label editors get the argument, while the Select
    ''' below reads the EE property, the memory the control already holds.
    ''' </summary>
    Public Sub Initialize(ByVal m_EE As UserMemory, ByVal app As ECM_Toolbox_Application.ECMApplication)


        Me.LabelEditor1.EE = m_EE
        Me.LabelEditor1.App = app


        Me.LabelEditorDist.EE = m_EE
        Me.LabelEditorDist.App = app

        Select Case EE.MotorProductType
            Case UserMemory.ProductTypes.caps1
                ' The image path tries ApplicationPath plus the image name and, if no file is
                ' there, uses the graphics subfolder without checking it, e.g. "C:\App" and
                ' "m.png" give "C:\App\m.png" when present, else "C:\App\graphics\m.png".
                If System.IO.File.Exists(ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.caps1).ImageName) Then
                    _CustomerConfiguration42fr.ViewModel.MotorTypeImageSource = ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.caps1).ImageName
                Else
                    _CustomerConfiguration42fr.ViewModel.MotorTypeImageSource = ApplicationPath & "\graphics\" & MotorTypeDictionary(UserMemory.ProductTypes.caps1).ImageName
                End If
                _CustomerConfiguration42fr.ViewModel.MotorTypeLabel = MotorTypeDictionary(UserMemory.ProductTypes.caps1).Name
            Case UserMemory.ProductTypes.MBT_MPT29
                If System.IO.File.Exists(ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.MBT_MPT29).ImageName) Then
                    _CustomerConfiguration_MPT29.ViewModel.MotorTypeImageSource = ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.MBT_MPT29).ImageName
                Else
                    _CustomerConfiguration_MPT29.ViewModel.MotorTypeImageSource = ApplicationPath & "\graphics\" & MotorTypeDictionary(UserMemory.ProductTypes.MBT_MPT29).ImageName
                End If
                _CustomerConfiguration_MPT29.ViewModel.MotorTypeLabel = MotorTypeDictionary(UserMemory.ProductTypes.MBT_MPT29).Name
            Case UserMemory.ProductTypes.leapfrog
                'use Leapfrog
                If System.IO.File.Exists(ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.leapfrog).ImageName) Then
                    _CustomerConfigurationLeapfrog.ViewModel.MotorTypeImageSource = ApplicationPath & "\" & MotorTypeDictionary(UserMemory.ProductTypes.leapfrog).ImageName
                Else
                    _CustomerConfigurationLeapfrog.ViewModel.MotorTypeImageSource = ApplicationPath & "\graphics\" & MotorTypeDictionary(UserMemory.ProductTypes.leapfrog).ImageName
                End If
                _CustomerConfigurationLeapfrog.ViewModel.MotorTypeLabel = MotorTypeDictionary(UserMemory.ProductTypes.leapfrog).Name
                ' Only the leapfrog view gets App and EE here; the four extra tabs are collapsed
                ' again for this type.
                _CustomerConfigurationLeapfrog.ViewModel.App = app
                _CustomerConfigurationLeapfrog.ViewModel.EE = CType(EE, UserMemoryLeapfrog)
                Me.tabBlaKBoxArchiveEditor.Visibility = System.Windows.Visibility.Collapsed
                Me.tabBlaKBoxArchiveFormatter.Visibility = System.Windows.Visibility.Collapsed
                Me.tabLabEditor.Visibility = System.Windows.Visibility.Collapsed
                Me.tabByteEditor.Visibility = System.Windows.Visibility.Collapsed
        End Select


    End Sub

    ''' <summary>
    ''' tabConfigure.Content is typed Object, so this first call is resolved at run time against
    ''' whichever configuration view was placed there.
    ''' </summary>
    Public Sub DisableInteraction()
        tabConfigure.Content.DisableInteraction()
        LabelEditor1.DisableInteraction()
        LabelEditorDist.DisableInteraction()
        _labConfiguration.DisableInteraction()
        _memoryEditor.DisableInteraction()
    End Sub

    ''' <summary>
    ''' Takes a snapshot of both report definitions, read back later through
    ''' DistributorReportDefinition and FactoryReportDefinition; LabelEditorDist supplies
    ''' LabelDistributor and LabelEditor1 supplies Label.
    ''' </summary>
    Public Sub InitSave()
        Me.distReportDef = Me.LabelEditorDist.EE.LabelDistributor.ReportDefinition
        Me.factReportDef = Me.LabelEditor1.EE.Label.ReportDefinition
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If _tabControl.SelectedIndex = 0 Then
            RaiseEvent CopyEvent(Me.LabelEditor1.reportDesignerCtl.ReportXmlDefinition)
        Else
            RaiseEvent CopyEvent(Me.LabelEditorDist.reportDesignerCtl.ReportXmlDefinition)
        End If
    End Sub

    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        RaiseEvent PasteEvent(Me)
    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves FileName empty, so nothing is written; any exception while
    ''' choosing, encoding or writing ends in one error message.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim dlg As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog()
        dlg.FileName = String.Empty
        ' Show save file dialog box
        Try
            Dim result? As Boolean = dlg.ShowDialog()
            ' Process save file dialog box results
            If Not String.IsNullOrEmpty(dlg.FileName) Then
                Dim report As String = ""
                Dim encodedreport As String = ""
                If _tabControl.SelectedIndex = 0 Then
                    report = Me.LabelEditor1.reportDesignerCtl.ReportXmlDefinition
                Else
                    report = Me.LabelEditorDist.reportDesignerCtl.ReportXmlDefinition
                End If
                ' The file holds UserMemory.Encode output rather than the raw XML, so
                ' btnImport_Click decodes it with UserMemory.Decode.
                encodedreport = UserMemory.Encode(report)
                ' False opens the file for overwrite rather than append.
                Using sw As New Global.System.IO.StreamWriter(dlg.FileName, False)
                    sw.Write(encodedreport)
                    sw.Close()
                End Using
                dlg.InitialDirectory = System.IO.Path.GetFullPath(dlg.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("An error occurred exporting the label.", "Error...", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnExport_Click: reads the whole file, decodes it, then loads it into the editor for
    ''' the selected tab exactly as Paste does.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim dlg As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()
        dlg.FileName = String.Empty
        ' Show open file dialog box
        Try
            Dim result? As Boolean = dlg.ShowDialog()
            ' Process open file dialog box results
            If Not String.IsNullOrEmpty(dlg.FileName) Then
                Dim report As String = ""
                Using sr As New Global.System.IO.StreamReader(dlg.FileName)
                    report = sr.ReadToEnd()
                    sr.Close()
                End Using
                report = UserMemory.Decode(report)
                If _tabControl.SelectedIndex = 0 Then
                    If Me.LabelEditor1.Label_Info Is Nothing Then
                        Me.LabelEditor1.Label_Info = New LabelInfo(False)
                    End If
                    Me.LabelEditor1.Label_Info.ReportDefinition = report
                    Me.LabelEditor1.LoadLabelDesign()
                    Me.LabelEditor1.reportDesignerCtl.ReportEditor1.RefreshCanvas()
                Else
                    If Me.LabelEditorDist.Label_Info Is Nothing Then
                        Me.LabelEditorDist.Label_Info = New LabelInfo(True)
                    End If
                    Me.LabelEditorDist.Label_Info.ReportDefinition = report
                    Me.LabelEditorDist.LoadLabelDesign()
                    If Me.LabelEditorDist.reportDesignerCtl.ReportEditor1.FromFileContentToFixed() Then
                        MessageBox.Show("All text, image, and bar code objects that were previously " & vbCrLf &
                                        "'FromFile' content have been changed to 'Fixed'.", "Content Type Change...", MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                End If
                dlg.InitialDirectory = System.IO.Path.GetFullPath(dlg.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("An error occurred importing the label.", "Error...", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

#Region "Memory Changed Event Pass Thru"
    ''' <summary>
    ''' Memory that is not leapfrog is pushed to the lab and byte editors before the event is
    ''' re-raised, the same pairing the constructor uses for tab visibility.
    ''' </summary>
    Private Sub OnMemoryChanged(ByVal EE As UserMemory) Handles _CustomerConfiguration42fr.MemoryChanged, _CustomerConfiguration_MPT29.MemoryChanged
        If Not EE.MotorProductType = UserMemory.ProductTypes.leapfrog Then
            _labConfiguration.EE = EE
            _memoryEditor.EE = EE
        End If
        RaiseEvent MemoryChanged(EE)
    End Sub

    Private Sub LabConfigurationMemoryChanged(ByVal EE As UserMemory) Handles _labConfiguration.MemoryChanged
        ' Assigning Me.EE runs the property setter, which already updates the matching view, both
        ' label editors and _labConfiguration; the Select below then sets the view and
        ' _memoryEditor again before the event is raised.
        Me.EE = EE
        Select Case EE.MotorProductType
            Case UserMemory.ProductTypes.caps1
                _CustomerConfiguration42fr.ViewModel.EE = CType(EE, UserMemory42fr)
                _memoryEditor.EE = EE
            Case UserMemory.ProductTypes.MBT_MPT29
                _CustomerConfiguration_MPT29.ViewModel.EE = CType(EE, UserMemory_MPT_29)
                _memoryEditor.EE = EE
            Case UserMemory.ProductTypes.leapfrog
                'use Leapfrog
                _CustomerConfigurationLeapfrog.ViewModel.EE = CType(EE, UserMemoryLeapfrog)
        End Select
        RaiseEvent MemoryChanged(EE)
    End Sub
#End Region

#Region "Print Events"
    ''' <summary>
    ''' Both label editors share this handler; since the argument is ByRef, a printer name assigned
    ''' by the host's handler is returned to the editor that raised the request.
    ''' </summary>
    Private Sub LabelEditor_GetPrinterName(ByRef printerName As String) Handles LabelEditor1.GetPrinterName, LabelEditorDist.GetPrinterName
        RaiseEvent GetPrinterName(printerName)
    End Sub

    ''' <summary>
    ''' Forwards in the same way: a value the host assigns to printOriginAtMargins reaches the
    ''' requesting label editor.
    ''' </summary>
    Private Sub LabelEditor_GetPrintOriginAtMargins(ByRef printOriginAtMargins As Boolean) Handles LabelEditor1.GetPrintOriginAtMargins, LabelEditorDist.GetPrintOriginAtMargins
        RaiseEvent GetPrintOriginAtMargins(printOriginAtMargins)
    End Sub
#End Region

End Class
