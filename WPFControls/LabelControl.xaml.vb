' Wraps a ReportEditor held in the editor field and presents it as a label design control. Its
' properties and methods pass straight through to that editor. Each editor event is caught by a
' private handler and raised again with the same arguments, so hosts subscribe only here. Page
' size, margins and orientation come from this control's own text boxes and radio buttons. These
' are read, given defaults when they cannot be parsed, and sent to the editor in one call. Only
' the page-settings handler checks for a missing editor, so one must be attached before any other
' member is used.
Imports WPF_Graphing
Imports ECM_Graphing
Imports C1.WPF.C1Chart
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.IO.Ports
Imports ECM_Objects.SerialBoxRS232
Imports System.Windows.Threading
Imports Controls_Configuration
Imports ECM_Toolbox_Application
Imports ExceptionMessageBox
Public Class LabelControl

#Region "Public Properties"

    ''' <summary>
    ''' Gets or replaces the drawing shown by the attached editor; no copy or validation happens
    ''' here.
    ''' </summary>
    Public Property Drawing As DrawablePicture
        Get
            Return editor.Drawing
        End Get
        Set(value As DrawablePicture)
            editor.Drawing = value
        End Set
    End Property

    Public Property IsDialogOverCanvas As Boolean
        Get
            Return editor.IsDialogOverCanvas
        End Get
        Set(value As Boolean)
            editor.IsDialogOverCanvas = value
        End Set
    End Property

    Public Property ShowRulers As Boolean
        Get
            Return editor.ShowRulers
        End Get
        Set(value As Boolean)
            editor.ShowRulers = value
        End Set
    End Property

    Public Property ShowMargins As Boolean
        Get
            ShowMargins = editor.ShowMargins
        End Get
        Set(value As Boolean)
            editor.ShowMargins = value
        End Set
    End Property

    Public Property ShowGridlines As Boolean
        Get
            ShowGridlines = editor.ShowGridlines
        End Get
        Set(value As Boolean)
            editor.ShowGridlines = value
        End Set
    End Property

    Public Property ToolMode As ReportEditor.ToolModeOptions
        Get
            Return editor.ToolMode
        End Get
        Set(value As ReportEditor.ToolModeOptions)
            editor.ToolMode = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of the editor's current selection; hosts are told of changes through
    ''' SelectionChanged.
    ''' </summary>
    Public ReadOnly Property SelectedDrawable As DrawableCollection
        Get
            Return editor.SelectedDrawable
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; hosts learn of changes through PageScaleChanged.
    ''' </summary>
    Public ReadOnly Property PageScale As Single
        Get
            Return editor.PageScale
        End Get
    End Property

    Public Property CurrentFont As System.Drawing.Font
        Get
            Return editor.CurrentFont
        End Get
        Set(value As System.Drawing.Font)
            editor.CurrentFont = value
        End Set
    End Property

#End Region

#Region "Public Methods"
    Public Sub ScaleCustom(ByVal Amount As Single)
        editor.ScaleCustom(Amount)
    End Sub

    Public Sub SelectedClipboardCut()
        editor.SelectedClipboardCut()
    End Sub

    Public Sub SelectedClipboardCopy()
        editor.SelectedClipboardCopy()
    End Sub

    Public Sub SelectedClipboardPaste()
        editor.SelectedClipboardPaste()
    End Sub

    Public Sub RefreshDrawing()
        editor.RefreshDrawing()
    End Sub

    Public Sub SelectAll()
        editor.SelectAll()
    End Sub

    Public Sub LoadDrawing(ByVal Drawing As DrawablePicture)
        editor.LoadDrawing(Drawing)
    End Sub

    Public Sub SelectedDelete()
        editor.SelectedDelete()
    End Sub

    Public Sub FromFileContentToFixed()
        editor.FromFileContentToFixed()
    End Sub

    ''' <summary>
    ''' Locks only the page setup inputs and fieldProperties. The editor, clipboard, undo and print
    ''' methods still work, and nothing here turns these inputs back on.
    ''' </summary>
    Public Sub DisableInteraction()
        fieldProperties.Enabled = False
        txtReportWidth.IsEnabled = False
        txtReportHeight.IsEnabled = False
        rdoPortrait.IsEnabled = False
        rdoLandscape.IsEnabled = False
        txtMarginLeft.IsEnabled = False
        txtMarginRight.IsEnabled = False
        txtMarginTop.IsEnabled = False
        txtMarginBottom.IsEnabled = False
    End Sub

    ''' <summary>
    ''' The relay handlers below use Handles on editor, so assigning a new editor moves all of them
    ''' to it. After that, events from the replaced editor no longer reach hosts of this control.
    ''' </summary>
    Public Sub AddControl(rptEditor As ReportEditor)
        editor = rptEditor
    End Sub

    Public Sub PrintPreview()
        editor.PrintPreview()
    End Sub

    Public Sub PrintDocument(Optional ByVal ShowDialog As Boolean = True)
        editor.PrintDocument(ShowDialog)
    End Sub

    Public Sub Undo()
        editor.Undo()
    End Sub

    Public Sub Redo()
        editor.Redo()
    End Sub

#End Region

#Region "Public Events"

    ''' <summary>
    ''' Each event mirrors one editor event with the same argument order. PageScaleChanged passes
    ''' the new scale before the old one.
    ''' </summary>
    Public Event BeforeChangedToolMode(ByVal OldToolMode As ReportEditor.ToolModeOptions, ByVal NewToolMode As ReportEditor.ToolModeOptions)
    Public Event AfterChangedToolMode(ByVal OldToolMode As ReportEditor.ToolModeOptions, ByVal NewToolMode As ReportEditor.ToolModeOptions)
    Public Event SelectionChanged(ByVal SelectedDrawable As DrawableCollection)
    Public Event HistoryChanged(ByVal AllowUndo As Boolean, ByVal AllowRedo As Boolean)
    Public Event AfterClipboardPaste()
    Public Event DrawingChanged()
    Public Event PageSizeChanged(ByVal WidthInches As Single, ByVal HeightInches As Single, ByVal WidthPixels As Integer, ByVal HeightPixels As Integer, ByVal IsLandscape As Boolean)
    Public Event PageScaleChanged(ByVal NewPageScale As Single, ByVal OldPageScale As Single)
    Public Event RulersChanged(ByVal ShowingRulers As Boolean)
    Public Event NewStatus(ByVal Message As String)
    Public Event OnPopulate(ByVal sender As ReportBase)
#End Region

    ''' <summary>
    ''' Relay handlers follow; each re-raises exactly one editor event without changing its
    ''' arguments.
    ''' </summary>
    Private Sub editor_HistoryChanged(ByVal AllowUndo As Boolean, ByVal AllowRedo As Boolean) Handles editor.HistoryChanged
        RaiseEvent HistoryChanged(AllowUndo, AllowRedo)
    End Sub

    Private Sub editor_BeforeChangedToolMode(ByVal OldToolMode As ReportEditor.ToolModeOptions, ByVal NewToolMode As ReportEditor.ToolModeOptions) Handles editor.BeforeChangedToolMode
        RaiseEvent BeforeChangedToolMode(OldToolMode, NewToolMode)
    End Sub

    Private Sub editor_AfterChangedToolMode(ByVal OldToolMode As ReportEditor.ToolModeOptions, ByVal NewToolMode As ReportEditor.ToolModeOptions) Handles editor.AfterChangedToolMode
        RaiseEvent AfterChangedToolMode(OldToolMode, NewToolMode)
    End Sub

    Private Sub editor_SelectionChanged(ByVal SelectedDrawable As DrawableCollection) Handles editor.SelectionChanged
        RaiseEvent SelectionChanged(SelectedDrawable)
    End Sub

    Private Sub editor_AfterClipboardPaste() Handles editor.AfterClipboardPaste
        RaiseEvent AfterClipboardPaste()
    End Sub

    Private Sub editor_DrawingChanged() Handles editor.DrawingChanged
        RaiseEvent DrawingChanged()
    End Sub

    Private Sub editor_PageSizeChanged(ByVal WidthInches As Single, ByVal HeightInches As Single, ByVal WidthPixels As Integer, ByVal HeightPixels As Integer, IsLandscape As Boolean) Handles editor.PageSizeChanged
        RaiseEvent PageSizeChanged(WidthInches, HeightInches, WidthPixels, HeightPixels, IsLandscape)
    End Sub

    Private Sub editor_PageScaleChanged(ByVal NewPageScale As Single, ByVal OldPageScale As Single) Handles editor.PageScaleChanged
        RaiseEvent PageScaleChanged(NewPageScale, OldPageScale)
    End Sub

    Private Sub editor_RulersChanged(ByVal ShowingRulers As Boolean) Handles editor.RulersChanged
        RaiseEvent RulersChanged(ShowingRulers)
    End Sub

    Private Sub editor_NewStatus(ByVal Message As String) Handles editor.NewStatus
        RaiseEvent NewStatus(Message)
    End Sub

    Private Sub editor_OnPopulate(sender As ReportBase) Handles editor.OnPopulate
        RaiseEvent OnPopulate(sender)
    End Sub

    ''' <summary>
    ''' Runs when any page-size or margin box loses focus and when either orientation button is
    ''' checked or unchecked. It re-reads all six boxes every time, not just the one that changed,
    ''' so the editor always gets a complete, consistent set of page settings.
    ''' </summary>
    Private Sub txtReportWidth_LostKeyboardFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReportWidth.LostKeyboardFocus, txtReportHeight.LostKeyboardFocus, txtMarginBottom.LostKeyboardFocus, txtMarginLeft.LostKeyboardFocus, txtMarginRight.LostKeyboardFocus, txtMarginTop.LostKeyboardFocus, rdoPortrait.Checked, rdoPortrait.Unchecked, rdoLandscape.Checked, rdoLandscape.Unchecked
        Dim pWidth As Single
        Dim pHeight As Single
        Dim pLeft As Single
        Dim pRight As Single
        Dim pTop As Single
        Dim pBottom As Single
        ' Portrait is assumed unless the landscape button exists and is checked.
        Dim pIsLandscape As Boolean = False

        ' /// Check for Valid Width input
        If Not (txtReportWidth Is Nothing) Then
            ' TryParse fills pWidth when the text parses. When it does not, the box is reset to
            ' 8.5 so the text shown matches the value applied: "abc" becomes 8.5, while "10.5"
            ' stays 10.5. If the box itself is Nothing, pWidth stays 0 and no default is written.
            If Not (Double.TryParse(txtReportWidth.Text, pWidth)) Then
                pWidth = 8.5
                txtReportWidth.Text = 8.5
            End If
        End If

        ' /// Check for Valid Height input
        If Not (txtReportHeight Is Nothing) Then
            ' Height falls back to 11 in the same way, so bad input in both boxes yields an 8.5 by
            ' 11 page.
            If Not (Double.TryParse(txtReportHeight.Text, pHeight)) Then
                pHeight = 11
                txtReportHeight.Text = 11
            End If
        End If

        ' /// Check for Valid Left input
        If Not (txtMarginLeft Is Nothing) Then
            ' Each margin falls back to 1 on its own. Fixing one bad margin box does not reset the
            ' others, and a valid value in one box is never overwritten.
            If Not (Double.TryParse(txtMarginLeft.Text, pLeft)) Then
                pLeft = 1
                txtMarginLeft.Text = 1
            End If
        End If

        ' /// Check for Valid Right input
        If Not (txtMarginRight Is Nothing) Then
            If Not (Double.TryParse(txtMarginRight.Text, pRight)) Then
                pRight = 1
                txtMarginRight.Text = 1
            End If
        End If

        ' /// Check for Valid Top input
        If Not (txtMarginTop Is Nothing) Then
            If Not (Double.TryParse(txtMarginTop.Text, pTop)) Then
                pTop = 1
                txtMarginTop.Text = 1
            End If
        End If

        ' /// Check for Valid Bottom input
        If Not (txtMarginBottom Is Nothing) Then
            If Not (Double.TryParse(txtMarginBottom.Text, pBottom)) Then
                pBottom = 1
                txtMarginBottom.Text = 1
            End If
        End If

        ' A missing landscape button leaves the orientation as portrait.
        If Not (rdoLandscape Is Nothing) Then
            If rdoLandscape.IsChecked Then
                pIsLandscape = True
            End If
        End If

        ' With no editor attached, the boxes are still validated and reset, but no settings are
        ' applied.
        If Not (editor Is Nothing) Then
            editor.ApplyPageSettingsCustom(pWidth, pHeight, pLeft, pRight, pTop, pBottom, pIsLandscape)
        End If

    End Sub

End Class
