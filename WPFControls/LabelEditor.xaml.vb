' Hosts two label design surfaces, a factory label and a distributor label, each on its own tab,
' and routes toolbar buttons, keyboard shortcuts and property-grid edits to the label whose tab is
' selected. On Loaded it gives each label its own ReportEditor, turns the stored XML definition
' into a DrawablePicture, loads that same picture object into both labels and copies its page
' size, orientation and margins into each label's text boxes. The drawing-tool buttons behave as
' one radio group: each Checked handler unchecks the others and sets the same tool mode on both
' labels, and the editors' AfterChangedToolMode event checks the matching button again. The parent
' window is only found on the first mouse enter, so window title updates, Ctrl shortcuts and close
' handling all depend on that having happened. Reading ReportXmlDefinition serializes the selected
' label's drawing back to XML.
Imports System.Windows.Controls.Primitives


Imports ECM.Painting
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Media

Imports System.Windows.Input

Public Class LabelEditor

#Region " Declarations "

    ''' <summary>
    ''' Factory is 1 and Distributor is 2; LabelType stores one of these values.
    ''' </summary>
    Enum Label_Type
        Factory = 1
        Distributor = 2
    End Enum

    ''' <summary>
    ''' Declared WithEvents so that Closing and KeyDown are handled here once LabelEditor_Enter has
    ''' assigned it.
    ''' </summary>
    Private WithEvents _wndwParent As System.Windows.Window
    ''' <summary>
    ''' WithEvents references to the labels' property grids, set in the constructors, so that one
    ''' PropertyValueChanged handler serves both labels.
    ''' </summary>
    Private WithEvents _distributorProperties As System.Windows.Forms.PropertyGrid
    Private WithEvents _factoryProperties As System.Windows.Forms.PropertyGrid

    Private _EnableKeyboardEvents As Boolean = True
    Private _LabelType As Label_Type = Label_Type.Factory

    Private mReportXmlDefinition As String
    ''' <summary>
    ''' Stays Nothing until LoadReport runs; ReportXmlDefinition's getter and SetFormTitle read it.
    ''' </summary>
    Private CurrentReport As Report = Nothing

    Private ScreenId As Integer = 0

    Private MakeCopy As Boolean = False
    ''' <summary>
    ''' The picture built by LoadReport and passed to both labels. It is not cleared before a
    ''' reload, so a later LoadReport with an empty definition keeps the previous picture.
    ''' </summary>
    Private Drawing As DrawablePicture = Nothing

    Private CurrentLineWidth As Integer = 1
    Private CurrentFontColor As System.Windows.Media.Color = Colors.Black
    Private CurrentForeColor As System.Windows.Media.Color = Colors.Black
    Private CurrentFillColor As System.Windows.Media.Color = Colors.White

    Private FirstLineThicknessImage As Integer
    Private FirstLineColorImage As Integer
    Private FirstFillColorImage As Integer

    Private Exiting As Boolean = False
#End Region

#Region " Constructor "
    Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        _factoryProperties = lblFactory.fieldProperties
        _distributorProperties = lblDistributor.fieldProperties
    End Sub

    Sub New(ByVal reportDefinitionXml As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Only stores the XML. It is parsed later, when the Loaded event calls LoadReport.
        Me.ReportXmlDefinition = reportDefinitionXml

        _factoryProperties = lblFactory.fieldProperties
        _distributorProperties = lblDistributor.fieldProperties
    End Sub

#End Region

#Region " Tool Bar Events "

    ''' <summary>
    ''' Unchecks every drawing-tool button and previews only the label on the selected tab. If
    ''' neither tab is selected, nothing is previewed.
    ''' </summary>
    Private Sub tbtnPrintPreview_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnPrintPreview.Checked
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If (tc.SelectedIndex = tc.Items.IndexOf(tiFactory)) Then
            If Not lblFactory Is Nothing Then
                lblFactory.PrintPreview()
            End If

        ElseIf tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            If Not lblDistributor Is Nothing Then
                lblDistributor.PrintPreview()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as print preview. The False argument is passed to the selected label's
    ''' PrintDocument.
    ''' </summary>
    Private Sub tbtnPrint_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnPrint.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If (tc.SelectedIndex = tc.Items.IndexOf(tiFactory)) Then
            If Not lblFactory Is Nothing Then
                lblFactory.PrintDocument(False)
            End If

        ElseIf tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            If Not lblDistributor Is Nothing Then
                lblDistributor.PrintDocument(False)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Unlike the print buttons, each tool button sets its mode on both labels, so switching tabs
    ''' keeps the same tool active.
    ''' </summary>
    Private Sub tbtnDrawPointer_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnDrawPointer.Checked

        Try
            tbtnPrintPreview.IsChecked = False
            tbtnPrint.IsChecked = False
            tbtnLine.IsChecked = False
            tbtnDrawRect.IsChecked = False
            tbtnDrawEllipse.IsChecked = False
            tbtnInsertImage.IsChecked = False
            tbtnDrawText.IsChecked = False
            tbtnBarCode.IsChecked = False

        Catch ex As Exception

        End Try

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Pointer
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Pointer
        End If
    End Sub

    Private Sub tbtnLine_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnLine.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Line
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Line
        End If
    End Sub

    Private Sub tbtnDrawRect_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnDrawRect.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Rectangle
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Rectangle
        End If
    End Sub

    Private Sub tbtnDrawEllipse_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnDrawEllipse.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Ellipse
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Ellipse
        End If
    End Sub

    Private Sub tbtnInsertImage_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnInsertImage.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnDrawText.IsChecked = False
        tbtnBarCode.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Image
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Image
        End If
    End Sub

    Private Sub tbtnDrawText_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnDrawText.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnBarCode.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.Text
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.Text
        End If
    End Sub

    Private Sub tbtnBarCode_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnBarCode.Checked
        tbtnPrintPreview.IsChecked = False
        tbtnPrint.IsChecked = False
        tbtnDrawPointer.IsChecked = False
        tbtnLine.IsChecked = False
        tbtnDrawRect.IsChecked = False
        tbtnDrawEllipse.IsChecked = False
        tbtnInsertImage.IsChecked = False
        tbtnDrawText.IsChecked = False

        If Not lblFactory Is Nothing Then
            lblFactory.ToolMode = ReportEditor.ToolModeOptions.BarCode
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ToolMode = ReportEditor.ToolModeOptions.BarCode
        End If
    End Sub

    ''' <summary>
    ''' Handles both Checked and Unchecked, so the toggle's current state is pushed to both labels
    ''' in either direction. Margins and gridlines below follow the same pattern.
    ''' </summary>
    Private Sub tbtnRulers_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnRulers.Checked, tbtnRulers.Unchecked
        If Not lblFactory Is Nothing Then
            lblFactory.ShowRulers = tbtnRulers.IsChecked.Value
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ShowRulers = tbtnRulers.IsChecked.Value
        End If
    End Sub

    Private Sub tbtnMargins_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnMargins.Checked, tbtnMargins.Unchecked
        If Not lblFactory Is Nothing Then
            lblFactory.ShowMargins = tbtnMargins.IsChecked.Value
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ShowMargins = tbtnMargins.IsChecked.Value
        End If
    End Sub

    Private Sub tbtnGridlines_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnGridlines.Checked, tbtnGridlines.Unchecked
        If Not lblFactory Is Nothing Then
            lblFactory.ShowGridlines = tbtnGridlines.IsChecked.Value
        End If

        If Not lblDistributor Is Nothing Then
            lblDistributor.ShowGridlines = tbtnGridlines.IsChecked.Value
        End If
    End Sub

    ''' <summary>
    ''' Any tab other than the distributor tab counts as the factory label here, unlike Undo and
    ''' Redo, which do nothing when neither tab matches.
    ''' </summary>
    Private Sub tbtnDrawDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnDrawDelete.Click
        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            lblDistributor.SelectedDelete()
        Else
            lblFactory.SelectedDelete()
        End If
    End Sub

    Private Sub tbtnZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnZoomIn.Click
        ' Passing False selects the Boolean overload, which divides PageScale by the square root
        ' of 2. Because the title shows 1/PageScale, the percentage goes up, for example from 100%
        ' to about 141%.
        AdjustScale(False)
    End Sub

    Private Sub tbtnZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnZoomOut.Click
        ' True multiplies PageScale by the square root of 2, so a 100% view drops to about 71%.
        AdjustScale(True)
    End Sub

    Private Sub tbtnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnUndo.Click
        If (tc.SelectedIndex = tc.Items.IndexOf(tiFactory)) Then
            If Not lblFactory Is Nothing Then
                lblFactory.Undo()
            End If

        ElseIf tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            If Not lblDistributor Is Nothing Then
                lblDistributor.Undo()
            End If

        End If
    End Sub

    Private Sub tbtnRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtnRedo.Click
        If (tc.SelectedIndex = tc.Items.IndexOf(tiFactory)) Then
            If Not lblFactory Is Nothing Then
                lblFactory.Redo()
            End If

        ElseIf tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            If Not lblDistributor Is Nothing Then
                lblDistributor.Redo()
            End If

        End If
    End Sub

#End Region

#Region " Load / Exit Events "
    ''' <summary>
    ''' The control is not yet in a window while it is being built, so the parent window is looked
    ''' up on the first mouse enter. Closing and KeyDown handlers only start working after this
    ''' assignment.
    ''' </summary>
    Private Sub LabelEditor_Enter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter
        If _wndwParent Is Nothing Then
            _wndwParent = Window.GetWindow(Me)
            SetFormTitle()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the editors must exist before LoadReport loads the drawing into them, and
    ''' CurrentReport must exist before SetFormTitle reads its name. SetFormTitle does nothing here
    ''' if the parent window has not been found yet.
    ''' </summary>
    Private Sub LabelEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Loaded
        LoadReportEditor()
        LoadReport()
        SetFormTitle()
        InitWorkArea()
    End Sub

    Private Sub _wndwParent_Closing(ByVal sender As Object, ByVal e As System.EventArgs) Handles _wndwParent.Closing
        ExitReportEdit()
    End Sub
#End Region

#Region " Properties "

    Public Property EnableKeyboardEvents() As Boolean
        Get
            Return _EnableKeyboardEvents
        End Get
        Set(ByVal value As Boolean)
            _EnableKeyboardEvents = value
        End Set
    End Property

    Public Property LabelType() As Label_Type
        Get
            Return _LabelType
        End Get
        Set(ByVal value As Label_Type)
            _LabelType = value
        End Set
    End Property

    ''' <summary>
    ''' The getter serializes the selected label's drawing, so edits made on the canvas are
    ''' returned, not the string that was last set. It also writes that XML into CurrentReport, so
    ''' LoadReport must have run first.
    ''' </summary>
    Public Property ReportXmlDefinition() As String
        Get
            If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                mReportXmlDefinition = lblDistributor.editor.Drawing.Serialize
            Else
                mReportXmlDefinition = lblFactory.editor.Drawing.Serialize
            End If
            CurrentReport.Definition = mReportXmlDefinition
            Return mReportXmlDefinition

        End Get
        Set(ByVal value As String)
            mReportXmlDefinition = value
        End Set
    End Property

    ''' <summary>The editor of the label whose tab is selected.</summary>
    Public ReadOnly Property ReportEditor1() As ReportEditor
        Get
            Return If(tc.SelectedIndex = tc.Items.IndexOf(tiDistributor), lblDistributor.editor, lblFactory.editor)
        End Get
    End Property

    ''' <summary>
    ''' Returns the printer settings of the selected label's PrintDocument1 by assigning to the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property PrinterSettings() As System.Drawing.Printing.PrinterSettings
        Get
            If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                PrinterSettings = lblDistributor.editor.PrintDocument1.PrinterSettings

            Else
                PrinterSettings = lblFactory.editor.PrintDocument1.PrinterSettings

            End If

        End Get
    End Property

#End Region

#Region " Report Editor Events "
    Private Sub lblDistributor_AfterClipboardPaste() Handles lblDistributor.AfterClipboardPaste
        ' Only the distributor label converts its content this way after a paste; the factory
        ' label has no matching handler.
        lblDistributor.FromFileContentToFixed()
    End Sub

    ''' <summary>
    ''' With no selection the property grid keeps whatever it last showed. With one item selected,
    ''' that item is shown. With two or more, an Object array holding every selected item is passed.
    ''' In both of the last two cases the label's property tab (index 1) is brought to the front.
    ''' </summary>
    Private Sub ReportEditor1_SelectionChanged(ByVal SelectedDrawable As DrawableCollection) Handles lblDistributor.SelectionChanged, lblFactory.SelectionChanged
        SetMenuState()

        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            If lblDistributor.SelectedDrawable.Count = 1 Then
                lblDistributor.tabProperties.SelectedIndex = 1
                lblDistributor.fieldProperties.SelectedObject = lblDistributor.SelectedDrawable(0)

            ElseIf lblDistributor.SelectedDrawable.Count > 1 Then
                Dim objt(0 To lblDistributor.SelectedDrawable.Count - 1) As Object

                For n As Integer = 0 To lblDistributor.SelectedDrawable.Count - 1
                    objt(n) = lblDistributor.SelectedDrawable(n)
                Next

                lblDistributor.tabProperties.SelectedIndex = 1
                lblDistributor.fieldProperties.SelectedObject = objt

            End If
        Else
            If lblFactory.SelectedDrawable.Count = 1 Then
                lblFactory.tabProperties.SelectedIndex = 1
                lblFactory.fieldProperties.SelectedObject = lblFactory.SelectedDrawable(0)

            ElseIf lblFactory.SelectedDrawable.Count > 1 Then
                Dim objt(0 To lblFactory.SelectedDrawable.Count - 1) As Object

                For n As Integer = 0 To lblFactory.SelectedDrawable.Count - 1
                    objt(n) = lblFactory.SelectedDrawable(n)
                Next

                lblFactory.tabProperties.SelectedIndex = 1
                lblFactory.fieldProperties.SelectedObject = objt

            End If
        End If
    End Sub

    Private Sub ReportEditor1_PageScaleChanged(ByVal NewPageScale As Single, ByVal OldPageScale As Single) Handles lblDistributor.PageScaleChanged, lblFactory.PageScaleChanged
        SetFormTitle()
    End Sub

    ''' <summary>
    ''' Mirrors the editor's undo and redo availability on the toolbar buttons.
    ''' </summary>
    Private Sub ReportEditor1_HistoryChanged(ByVal AllowUndo As Boolean, ByVal AllowRedo As Boolean) Handles lblDistributor.HistoryChanged, lblFactory.HistoryChanged
        tbtnUndo.IsEnabled = AllowUndo
        tbtnRedo.IsEnabled = AllowRedo
    End Sub

    Private Sub ReportEditor1_DrawingChanged() Handles lblDistributor.DrawingChanged, lblFactory.DrawingChanged

    End Sub

    Private Sub ReportEditor1_RulersChanged(ByVal ShowingRulers As Boolean) Handles lblDistributor.RulersChanged, lblFactory.RulersChanged
        ' Setting the toggle raises its Checked or Unchecked event, which pushes the same ruler
        ' state to both labels.
        tbtnRulers.IsChecked = ShowingRulers
    End Sub

    Private Sub ReportEditor1_AfterChangedToolMode(ByVal OldToolMode As ReportEditor.ToolModeOptions, ByVal NewToolMode As ReportEditor.ToolModeOptions) Handles lblDistributor.AfterChangedToolMode, lblFactory.AfterChangedToolMode
        ' Checking a button runs its Checked handler, which unchecks the other tool buttons and
        ' applies the mode to both labels. If the button is already checked, WPF raises no event,
        ' so nothing further runs.
        Select Case NewToolMode
            Case ReportEditor.ToolModeOptions.Pointer
                tbtnDrawPointer.IsChecked = True
            Case ReportEditor.ToolModeOptions.Line
                tbtnLine.IsChecked = True
            Case ReportEditor.ToolModeOptions.Rectangle
                tbtnDrawRect.IsChecked = True
            Case ReportEditor.ToolModeOptions.Ellipse
                tbtnDrawEllipse.IsChecked = True
            Case ReportEditor.ToolModeOptions.Image
                tbtnInsertImage.IsChecked = True
            Case ReportEditor.ToolModeOptions.Text
                tbtnDrawText.IsChecked = True
            Case ReportEditor.ToolModeOptions.BarCode
                tbtnBarCode.IsChecked = True
        End Select
    End Sub

    Private Sub fieldProperties_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles _distributorProperties.PropertyValueChanged, _factoryProperties.PropertyValueChanged

        ' The label comparison ignores case, so "Image" and "IMAGE" both match. After an image
        ' property is edited, the selected label is told that a dialog was over its canvas.
        If e.ChangedItem.Label.ToUpper = "IMAGE" Then
            If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                lblDistributor.IsDialogOverCanvas = True
            Else
                lblFactory.IsDialogOverCanvas = True
            End If

        End If

        ' Redraws the selected label so the edited value shows at once, then refreshes the grid
        ' that raised the event so any dependent values are re-read.
        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            lblDistributor.RefreshDrawing()

        Else
            lblFactory.RefreshDrawing()
        End If

        CType(s, PropertyGrid).Refresh()
    End Sub

    Private Sub _wndwParent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles _wndwParent.KeyDown

        ' Callers can turn shortcuts off, for example while another input needs the keys.
        If EnableKeyboardEvents = False Then
            Exit Sub
        End If

        ' Tests the Control bit alone, so Ctrl+Shift+C is treated the same as Ctrl+C. Each
        ' shortcut acts on the distributor label only when its tab is selected, and on the factory
        ' label otherwise.
        If (System.Windows.Input.Keyboard.Modifiers And System.Windows.Input.ModifierKeys.Control) <> 0 Then
            Select Case e.Key
                Case System.Windows.Input.Key.C '// Ctrl + C
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.SelectedClipboardCopy()
                    Else
                        lblFactory.SelectedClipboardCopy()
                    End If

                Case System.Windows.Input.Key.V '// Ctrl + V
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.SelectedClipboardPaste()
                    Else
                        lblFactory.SelectedClipboardPaste()
                    End If

                Case System.Windows.Input.Key.X '// Ctrl + X
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.SelectedClipboardCut()
                    Else
                        lblFactory.SelectedClipboardCut()
                    End If

                Case System.Windows.Input.Key.Z '// Ctrl + Z
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.Undo()
                    Else
                        lblFactory.Undo()
                    End If

                Case System.Windows.Input.Key.Y '// Ctrl + Y
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.Redo()
                    Else
                        lblFactory.Redo()
                    End If

                Case System.Windows.Input.Key.A '// Ctrl + A
                    If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                        lblDistributor.SelectAll()
                    Else
                        lblFactory.SelectAll()
                    End If

                ' Ctrl+W and every other Ctrl combination are ignored.
                Case System.Windows.Input.Key.W '// Ctrl + W

                Case Else

            End Select

        Else
            ' Without Ctrl, only Delete is handled; it deletes the selection of the selected tab's
            ' label.
            If e.Key = System.Windows.Input.Key.Delete Then
                If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                    lblDistributor.SelectedDelete()
                Else
                    lblFactory.SelectedDelete()
                End If

            End If
        End If
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Turns off the toolbar, both labels and the copy, export, import and paste buttons. Nothing
    ''' in this class turns them back on.
    ''' </summary>
    Public Sub DisableInteraction()
        ToolBar1.IsEnabled = False
        lblDistributor.DisableInteraction()
        lblFactory.DisableInteraction()
        btnCopy.IsEnabled = False
        btnExport.IsEnabled = False
        btnImport.IsEnabled = False
        btnPaste.IsEnabled = False
    End Sub
#End Region

#Region " ControlMethods "
    ''' <summary>
    ''' Creates two separate ReportEditor instances, one per label. Each starts with gridlines,
    ''' margins and rulers shown, at a scale of 1.0, which the title displays as 100%.
    ''' </summary>
    Private Sub LoadReportEditor()
        Dim rptEditor1 As New ReportEditor
        lblDistributor.editor = rptEditor1

        Dim rptEditor2 As New ReportEditor
        lblFactory.editor = rptEditor2


        Dim editor As ReportEditor = lblDistributor.editor

        editor.ShowGridlines = True
        editor.ShowMargins = True
        editor.ShowRulers = True

        editor.ScaleCustom(1.0F)

        editor = lblFactory.editor
        editor.ShowGridlines = True
        editor.ShowMargins = True
        editor.ShowRulers = True

        editor.ScaleCustom(1.0F)

    End Sub
    Public Sub LoadReport()
        CurrentReport = New Report
        ' An empty or missing definition, or a Load call that returns Nothing, leaves Drawing as
        ' it was. If it is still Nothing at that point, an empty picture is used instead.
        If Not String.IsNullOrEmpty(mReportXmlDefinition) Then
            Drawing = Report.Load(mReportXmlDefinition, Me)
            Drawing.SelectNone()

        End If

        If Drawing Is Nothing Then
            Drawing = New DrawablePicture()

        End If


        ' Page values are rounded to 4 decimals before display, so 8.26771 is shown as "8.2677".
        ' Both labels show the same values because they load the same picture.
        lblDistributor.txtReportWidth.Text = CStr(Math.Round(Drawing.PageSettings_Width, 4))
        lblDistributor.txtReportHeight.Text = CStr(Math.Round(Drawing.PageSettings_Height, 4))

        lblFactory.txtReportWidth.Text = CStr(Math.Round(Drawing.PageSettings_Width, 4))
        lblFactory.txtReportHeight.Text = CStr(Math.Round(Drawing.PageSettings_Height, 4))

        If Drawing.PageSettings_Landscape Then
            lblDistributor.rdoLandscape.IsChecked = True
            lblFactory.rdoLandscape.IsChecked = True

        Else
            lblDistributor.rdoPortrait.IsChecked = True
            lblFactory.rdoPortrait.IsChecked = True
        End If

        lblDistributor.txtMarginLeft.Text = CStr(Math.Round(Drawing.PageSettings_MarginLeft, 4))
        lblDistributor.txtMarginRight.Text = CStr(Math.Round(Drawing.PageSettings_MarginRight, 4))
        lblDistributor.txtMarginTop.Text = CStr(Math.Round(Drawing.PageSettings_MarginTop, 4))
        lblDistributor.txtMarginBottom.Text = CStr(Math.Round(Drawing.PageSettings_MarginBottom, 4))

        lblFactory.txtMarginLeft.Text = CStr(Math.Round(Drawing.PageSettings_MarginLeft, 4))
        lblFactory.txtMarginRight.Text = CStr(Math.Round(Drawing.PageSettings_MarginRight, 4))
        lblFactory.txtMarginTop.Text = CStr(Math.Round(Drawing.PageSettings_MarginTop, 4))
        lblFactory.txtMarginBottom.Text = CStr(Math.Round(Drawing.PageSettings_MarginBottom, 4))

        ' The same DrawablePicture object is handed to both labels.
        lblDistributor.LoadDrawing(Drawing)
        lblFactory.LoadDrawing(Drawing)
        ' Syncs the ruler, margin and gridline toggles with the selected label. Their Checked and
        ' Unchecked handlers then copy those settings to both labels.
        SetCheckedMenuItems()
    End Sub

    Private Sub SetFormTitle()
        If Not _wndwParent Is Nothing Then
            If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
                ' The zoom percentage is the inverse of PageScale: a PageScale of 0.5 gives
                ' 1/0.5*100 = 200, shown as "Report Editor (200%)". A non-empty report name is
                ' appended after " - ".
                _wndwParent.Title = "Report Editor (" & CStr(Math.Round(1.0F / lblDistributor.PageScale * 100.0F)) & "%)"

                If Not CurrentReport Is Nothing Then
                    With _wndwParent
                        .Title = .Title & IIf(CurrentReport.Name <> "", " - " & CurrentReport.Name, "")
                    End With
                End If

            Else
                _wndwParent.Title = "Report Editor (" & CStr(Math.Round(1.0F / lblFactory.PageScale * 100.0F)) & "%)"

                If Not CurrentReport Is Nothing Then
                    With _wndwParent
                        .Title = .Title & IIf(CurrentReport.Name <> "", " - " & CurrentReport.Name, "")
                    End With
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the Exiting flag on the first close; later calls leave it unchanged.
    ''' </summary>
    Private Sub ExitReportEdit()
        If Not Exiting Then
            Exiting = True

        End If

    End Sub

    Private Sub InitWorkArea()
        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            ' Only the label on the selected tab gets the 18-point Verdana font.
            lblDistributor.CurrentFont = New System.Drawing.Font("Verdana", 18)

        Else
            lblFactory.CurrentFont = New System.Drawing.Font("Verdana", 18)

        End If

        '// Set default tool

        tbtnDrawPointer.IsChecked = True


        '// Set default line format
        InitLineThicknessMenu()
    End Sub

    ''' <summary>
    ''' The delete button is enabled only while at least one drawable is selected on the selected
    ''' tab's label.
    ''' </summary>
    Private Sub SetMenuState()
        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            Dim nDrawablesC As Integer = lblDistributor.Drawing.Drawables.Count
            Dim nSelectedC As Integer = lblDistributor.Drawing.SelectedDrawable.Count
            Dim bSelected As Boolean = (nSelectedC > 0)

            Dim bSelectedAndEditable As Boolean = (nSelectedC = 1)
            Dim bDeleteesleOrClose As Boolean = bSelected
            tbtnDrawDelete.IsEnabled = bDeleteesleOrClose
        Else
            Dim nDrawablesC As Integer = lblFactory.Drawing.Drawables.Count
            Dim nSelectedC As Integer = lblFactory.Drawing.SelectedDrawable.Count
            Dim bSelected As Boolean = (nSelectedC > 0)

            Dim bSelectedAndEditable As Boolean = (nSelectedC = 1)
            Dim bDeleteesleOrClose As Boolean = bSelected
            tbtnDrawDelete.IsEnabled = bDeleteesleOrClose
        End If
    End Sub

    Private Sub SetCheckedMenuItems()
        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            tbtnRulers.IsChecked = lblDistributor.ShowRulers
            tbtnMargins.IsChecked = lblDistributor.ShowMargins
            tbtnGridlines.IsChecked = lblDistributor.ShowGridlines

        Else
            tbtnRulers.IsChecked = lblFactory.ShowRulers
            tbtnMargins.IsChecked = lblFactory.ShowMargins
            tbtnGridlines.IsChecked = lblFactory.ShowGridlines

        End If
    End Sub

    Private Function EditDrawingProperties() As Boolean
        Return False

    End Function

    ''' <summary>
    ''' Takes an absolute page scale rather than a step; the Boolean overload below computes that
    ''' value and passes a Single, which selects this overload.
    ''' </summary>
    Private Sub AdjustScale(ByVal Amount As Single)
        If (tc.SelectedIndex = tc.Items.IndexOf(tiDistributor)) Then
            lblDistributor.ScaleCustom(Amount)
        Else
            lblFactory.ScaleCustom(Amount)
        End If
    End Sub

    Private Sub AdjustScale(ByVal ZoomIn As Boolean)
        Dim tS As Single

        If tc.SelectedIndex = tc.Items.IndexOf(tiDistributor) Then
            tS = lblDistributor.PageScale
        Else
            tS = lblFactory.PageScale
        End If

        ' A factor of the square root of 2 means two steps double or halve the scale, for example
        ' 1.0 to 1.4142 to 2.0.
        Dim Fact As Single = CSng(Math.Sqrt(2))

        If (ZoomIn) Then
            tS = tS * Fact
        Else
            tS = (tS / Fact)
        End If

        AdjustScale(tS)
    End Sub

#End Region

#Region " Application Methods "

#Region " Thickness "

    Private Sub InitLineThicknessMenu()

    End Sub

#End Region

#End Region


End Class
