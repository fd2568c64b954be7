Imports System.Windows.Forms.Integration
Imports ECM_Objects
Imports WPF_Controls

''' <summary>
''' The program editor of the products with WPF screens: WPF_Controls' Ctl_Editor in an ElementHost.
''' Label copy and paste go to frmMain, which keeps the clipboard shared by all editors.
''' </summary>
Public Class frmWPFEditor

    Public Event CopyEvent(ByVal Text As String)
    Public Event PasteEvent(ByVal sender As Ctl_Editor)

    Private m_App As ECM_Application
    Private m_Model As ECM_Model

    ''' <summary>A new, empty program of the product type. The caller sets ECMApplication.</summary>
    Public Sub New(ByVal productType As UserMemory.ProductTypes)
        Me.New(New ECM_Application(""), ECM_Objects.Globals.NewModel(productType, ""), False)
    End Sub

    ''' <summary>With save, the application is written at once, as in frmEditor.</summary>
    Public Sub New(ByVal app As ECM_Application, ByVal mdl As ECM_Model, ByVal save As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_App = app
        m_Model = mdl
        ' Initialize reads the motor type list and the program folder, so they are set first.
        Dim ed As New Ctl_Editor(mdl.EE, Globals.App)
        ed.ApplicationPath = Application.StartupPath
        ed.MotorTypeDictionary = MainForm.MotorTypeDictionary
        ed.Initialize(mdl.EE, Globals.App)
        AddHandler ed.CopyEvent, AddressOf Editor_CopyEvent
        AddHandler ed.PasteEvent, AddressOf Editor_PasteEvent
        AddHandler ed.GetPrinterName, AddressOf Editor_GetPrinterName
        AddHandler ed.GetPrintOriginAtMargins, AddressOf Editor_GetPrintOriginAtMargins
        CType(ElementHost1, ElementHost).Child = ed

        If save Then
            Dim mfc As New ECM_ModelFileCompiler
            mfc.SaveModel(app, mdl, "")
        End If

    End Sub

    Private ReadOnly Property Editor() As Ctl_Editor
        Get
            Return CType(CType(ElementHost1, ElementHost).Child, Ctl_Editor)
        End Get
    End Property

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

    ''' <summary>Set for a new program. The WPF screens start a new program from its memory's own values, so nothing is passed on.</summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
        End Set
    End Property

    Private Sub frmWPFEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = m_App.Info.AppName & " - " & m_Model.MdlName
    End Sub

    ''' <summary>Takes the label designs into the editor before frmMain saves the program.</summary>
    Public Sub InitSave()
        Editor.InitSave()
    End Sub

    Public Sub ReadFromMotor()
        If frmEditor.TransferMemory(m_Model.EE, False) Then
            Editor.EE = m_Model.EE
        End If
    End Sub

    Public Sub WriteToMotor()
        frmEditor.TransferMemory(m_Model.EE, True)
    End Sub

    Public Sub PrintConfiguration()
        frmEditor.PrintModelConfiguration(m_App, m_Model)
    End Sub

    Private Sub Editor_CopyEvent(ByVal Text As String)
        RaiseEvent CopyEvent(Text)
    End Sub

    Private Sub Editor_PasteEvent(ByVal sender As Ctl_Editor)
        RaiseEvent PasteEvent(sender)
    End Sub

    Private Sub Editor_GetPrinterName(ByRef printerName As String)
        printerName = Globals.Settings.PRINTER
    End Sub

    Private Sub Editor_GetPrintOriginAtMargins(ByRef printOriginAtMargins As Boolean)
        printOriginAtMargins = Globals.Settings.PRINT_ORIGIN_AT_MARGINS
    End Sub

End Class
