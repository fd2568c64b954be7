' Extends every control on a form except another viewer with HelpID and HelpType properties, and
' shows rich-text help for the control that has focus or, for hover controls, the one under the
' mouse. SetHelpID and SetHelpType store values in hashtables keyed by control and attach
' Enter/Leave or MouseEnter/MouseLeave handlers. Entering a control loads its help at once, while
' hovering starts the Timer, whose Tick loads it. LoadHelpText looks the current ID up in a custom
' collection and a standard collection, both read from file paths in the Load event. It shows the
' custom text followed by the standard text. Two link labels open an RTF editor for the current
' ID, store the result in the matching collection, redraw it and write that collection back
' through HelpFileManager.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace ZALVOLOR.Airflow
''' <summary>
''' Only Hover changes behaviour below; Focus and Popup both take the focus path.
''' </summary>
Public Enum HelpTypes
    Focus = 0
    Hover = 1
    Popup = 2
End Enum

<ProvideProperty("HelpID", GetType(Control)), ProvideProperty("HelpType", GetType(Control))> _
Partial Public Class HelpViewer
    Inherits System.Windows.Forms.UserControl
    Implements IExtenderProvider

    ''' <summary>
    ''' Keyed by control instance; a control with no entry here has no help ID and no focus
    ''' handlers.
    ''' </summary>
    Private _helpIDs As Hashtable  ' Help IDs for controls that have been assigned to this component
    Private _helptypes As Hashtable 'The help type to display for controls
    ''' <summary>
    ''' Shared by the focus and hover handlers, so whichever event fired last decides which control
    ''' counts as active.
    ''' </summary>
    Private _activeControl As Control 'The active control requesting help
    Private _activeControlHover As Control  'Mouse over control requesting help
    ''' <summary>
    ''' _ID is what the editor links act on; _IDHover holds a hover control's ID until the next
    ''' timer tick copies it into _ID.
    ''' </summary>
    Private _ID, _IDHover As String  ' The current Help ID based on the active control
    Private _standardHelpPath As String 'Variable to hold the path of the helptext on the network
    Private _customHelpPath As String 'Variable to hold the path of the helptext on the network

    ''' <summary>
    ''' Both collections are replaced in the Load event, so these empty instances only matter before
    ''' Load runs.
    ''' </summary>
    Private helpTextStandard As New HelpStandardCollection
    Private helpTextCustom As New HelpCustomCollection
    Private helpFM As New HelpFileManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _helpIDs = New Hashtable
        _helptypes = New Hashtable

    End Sub


#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Passes straight through to the base Text, but hides it from the property grid and keeps it
    ''' out of designer-generated code.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

#End Region

#Region " IExtenderProvider implementation "


    Public Function CanExtend(ByVal target As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        ' Excluding HelpViewer stops one viewer from offering help properties to itself or to
        ' another viewer.
        If TypeOf target Is Control And Not ((TypeOf target Is HelpViewer)) Then
            Return True
        End If
        Return False
    End Function

    <DefaultValue("")> _
     Public Function GetHelpID(ByVal ctrl As Control) As String
        ' A control never given an ID returns Nothing from the hashtable, which becomes an empty
        ' string so the designer default of "" matches.
        Dim result As String = CStr(_helpIDs(ctrl))
        If result Is Nothing Then result = String.Empty
        Return result
    End Function

    Public Function GetHelpType(ByVal ctrl As Control) As HelpTypes
        Return CType(_helptypes(ctrl), HelpTypes)
    End Function

    Private Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal Value As String)
            _ID = Value
        End Set
    End Property

    <Bindable(True)> _
    Public Property StandardHelpPath() As String
        Get
            Return _standardHelpPath
        End Get
        Set(ByVal Value As String)
            _standardHelpPath = Value
        End Set
    End Property

    <Bindable(True)> _
Public Property CustomHelpPath() As String
        Get
            Return _customHelpPath
        End Get
        Set(ByVal Value As String)
            _customHelpPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept on the help box itself, with no backing field, so the getter always reflects the box's
    ''' current colour.
    ''' </summary>
    <Bindable(True)> _
    Public Property HelpBackground() As System.Drawing.Color
        Get
            Return rtfHelp.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            rtfHelp.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the link that opens the editor for standard text.
    ''' </summary>
    <Bindable(True)> _
    Public Property EditStandardHelp() As Boolean
        Get
            Return linkEditorECM.Visible
        End Get
        Set(ByVal Value As Boolean)
            linkEditorECM.Visible = Value
        End Set
    End Property

    Public Sub SetHelpID(ByVal ctrl As Control, ByVal value As String)
        If value Is Nothing Then value = String.Empty
        ' An empty or Nothing ID clears the entry and detaches the focus handlers, so the control
        ' no longer triggers help.
        If value.Length = 0 Then
            _helpIDs.Remove(ctrl)
            RemoveHandler ctrl.Enter, AddressOf OnControlEnter
            RemoveHandler ctrl.Leave, AddressOf OnControlLeave
        Else
            _helpIDs(ctrl) = value
            ' Removing before adding keeps repeated SetHelpID calls from attaching the same
            ' handler twice; RemoveHandler on a handler that was never attached does nothing.
            RemoveHandler ctrl.Enter, AddressOf OnControlEnter
            RemoveHandler ctrl.Leave, AddressOf OnControlLeave
            AddHandler ctrl.Enter, AddressOf OnControlEnter
            AddHandler ctrl.Leave, AddressOf OnControlLeave
        End If
        ' Keeps the editor links working on the new ID if the control being changed currently has
        ' focus.
        If ctrl Is _activeControl Then
            ID = value
        End If
    End Sub


    Public Sub SetHelpType(ByVal ctrl As Control, ByVal value As HelpTypes)
        _helptypes(ctrl) = value
        If CType(_helptypes(ctrl), HelpTypes) = HelpTypes.Hover Then
            AddHandler ctrl.MouseEnter, AddressOf OnControlMouseEnter
            AddHandler ctrl.MouseLeave, AddressOf OnControlMouseLeave
        End If

    End Sub

#End Region

#Region " Programming Interface "

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As EventArgs)
        _activeControl = CType(sender, Control)
        ' A control with no stored help type casts Nothing to 0, which is Focus, so untyped
        ' controls get focus help. Popup help is shown on focus too.
        If CType(_helptypes(_activeControl), HelpTypes) <> HelpTypes.Hover Then
            ID = CStr(_helpIDs(_activeControl))
            LoadHelpText(ID)
        End If
    End Sub

    Private Sub OnControlLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' A late Leave from an earlier control must not clear a control that has since become
        ' active.
        If sender Is _activeControl Then
            _activeControl = Nothing
        End If
    End Sub

    Private Sub OnControlMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' Help is not loaded here; Timer_Tick loads it, so only a pointer that stays over the
        ' control for one interval shows help.
        Timer.Start()
        _activeControl = CType(sender, Control)
        _IDHover = CStr(_helpIDs(_activeControl))
    End Sub


    Private Sub OnControlMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' Stopping the timer before Tick fires discards the pending _IDHover, so passing the
        ' pointer quickly over a control loads nothing.
        Timer.Stop()
        _activeControl = Nothing
    End Sub

#End Region

    Private Sub LoadHelpText(ByVal ID As String)
        Dim sRTF As String = String.Empty
        Dim sRTFStandard As String = String.Empty

        'Find the first ID match and load that help text, if one exists
        For Each objhelp As HelpCustom In helpTextCustom
            If ID = objhelp.HelpID Then
                sRTF = RemoveRTFEndMark(objhelp.HelpCustomText)
                Exit For
            End If
        Next
        rtfHelp.Rtf = sRTF


        'Append the first matching standard help text, if one exists
        For Each objhelp As HelpStandard In helpTextStandard
            If ID = objhelp.HelpID Then
                sRTFStandard += RemoveRTFEndMark(objhelp.HelpText)
                Exit For
            End If
        Next

        ' Standard text goes through the hidden rtfCopy box so its RTF can be selected and
        ' inserted at the end of rtfHelp rather than replacing the custom text. If both entries
        ' exist, the custom text appears first and the standard text follows it.
        rtfCopy.Rtf = sRTFStandard
        rtfCopy.SelectAll()
        rtfHelp.SelectionStart = Len(rtfHelp.Text)
        rtfHelp.SelectedRtf = rtfCopy.SelectedRtf

    End Sub

    Private Sub linkEditor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkEditor.LinkClicked
        Dim objEditor As New frmRTFEditor

        ' Editing needs a current ID, which is set by focusing a control or by a hover tick; with
        ' none, the dialog is never shown.
        If Not (ID Is Nothing Or Len(ID) = 0) Then
            objEditor.RTFText = getHelpTextCustom(ID)

            If objEditor.ShowDialog() = DialogResult.OK Then
                ' The collection is updated before LoadHelpText so the redraw shows the edit, and
                ' only then is the whole collection written to CustomHelpPath.
                SaveHelpTextCustom(ID, objEditor.RTFText)
                LoadHelpText(ID)
                helpFM.SaveCustomHelp(helpTextCustom, CustomHelpPath)
            End If
        End If
        ' Runs whether or not the dialog was shown or confirmed.
        objEditor.Dispose()

    End Sub

    Private Sub linkEditorECM_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkEditorECM.LinkClicked
        Dim objEditor As New frmRTFEditor

        If Not (ID Is Nothing Or Len(ID) = 0) Then
            objEditor.RTFText = getHelpTextStandard(ID)

            If objEditor.ShowDialog() = DialogResult.OK Then
                ' Same order as the custom link: update the collection, redraw, then persist every
                ' standard entry to StandardHelpPath.
                SaveHelpTextStandard(ID, objEditor.RTFText)
                LoadHelpText(ID)
                helpFM.SaveStandardHelp(helpTextStandard, StandardHelpPath)
            End If
        End If
        objEditor.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the first matching custom text, or an empty string so the editor opens blank for a
    ''' new ID.
    ''' </summary>
    Private Function getHelpTextCustom(ByVal id As String) As String
        Dim stringToReturn As String = String.Empty
        For Each objHelp As HelpCustom In helpTextCustom
            If id = objHelp.HelpID Then
                stringToReturn = objHelp.HelpCustomText
                Exit For
            End If
        Next
        Return stringToReturn
    End Function

    Private Function getHelpTextStandard(ByVal id As String) As String
        Dim stringToReturn As String = String.Empty
        For Each objHelp As HelpStandard In helpTextStandard
            If id = objHelp.HelpID Then
                stringToReturn = objHelp.HelpText
                Exit For
            End If
        Next
        Return stringToReturn
    End Function

    Private Sub SaveHelpTextCustom(ByVal id As String, ByVal value As String)
        Dim bFound As Boolean
        Try
            Dim sRTF As String = String.Empty
            ' Updates the first entry with this ID in place; only when none exists is a new entry
            ' appended, so one call never adds a duplicate.
            For Each objHelp As HelpCustom In helpTextCustom
                If id = objHelp.HelpID Then
                    objHelp.HelpCustomText = value
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                Dim objHelp As New HelpCustom
                objHelp.HelpCustomText = value
                objHelp.HelpID = id
                helpTextCustom.Add(objHelp)
            End If
        Catch ex As Exception
            ' Rethrows with the message only, so callers see an ApplicationException rather than
            ' the original exception type.
            Throw New ApplicationException(ex.Message)
        End Try

    End Sub

    Private Sub SaveHelpTextStandard(ByVal id As String, ByVal value As String)
        Dim bFound As Boolean
        Try
            Dim sRTF As String = String.Empty
            ' Same update-or-append rule as the custom save, applied to standard entries.
            For Each objHelp As HelpStandard In helpTextStandard
                If id = objHelp.HelpID Then
                    objHelp.HelpText = value
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                Dim objHelp As New HelpStandard
                objHelp.HelpText = value
                objHelp.HelpID = id
                helpTextStandard.Add(objHelp)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try

    End Sub

    Private Sub rtfHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtfHelp.LinkClicked
        Dim target As System.Uri = Nothing
        ' Only absolute URIs are handled; relative or malformed link text is ignored.
        If Not System.Uri.TryCreate(e.LinkText, System.UriKind.Absolute, target) Then Return
        ' Only http, https, ftp and mailto links reach Process.Start; any other scheme is dropped,
        ' so the shell is not asked to open local paths or other schemes.
        If target.Scheme = System.Uri.UriSchemeHttp OrElse target.Scheme = System.Uri.UriSchemeHttps _
            OrElse target.Scheme = System.Uri.UriSchemeFtp OrElse target.Scheme = System.Uri.UriSchemeMailto Then
            System.Diagnostics.Process.Start(target.AbsoluteUri)
        End If
    End Sub

    Private Function RemoveRTFEndMark(ByVal rtfString As String) As String
        ' Drops the last six characters of the stored RTF before it is shown or merged, so every
        ' stored text needs at least six characters.
        Return (rtfString.Substring(0, rtfString.Length - 6))
    End Function

    ''' <summary>
    ''' The timer is not stopped here, so while the pointer stays on the control the same help
    ''' reloads on every interval.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ID = _IDHover
        LoadHelpText(ID)
    End Sub

    ''' <summary>
    ''' Follows the designer ShouldSerialize convention, so BackColor is written to form code only
    ''' when it differs from SystemColors.Info.
    ''' </summary>
    Public Function ShouldSerializeBackColor() As Boolean
        Return Not Me.BackColor.Equals(SystemColors.Info)
    End Function

    Private Sub HelpViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The help paths must be set before Load, because both collections are read only here and
        ' the editor saves write back to the same paths.
        helpTextStandard = helpFM.LoadStandardHelp(StandardHelpPath)
        helpTextCustom = helpFM.LoadCustomHelp(CustomHelpPath)
        ' Mono's hidden RichTextBox gives no selected RTF until it has a handle, and LoadHelpText copies through it.
        Dim copyHandle As IntPtr = rtfCopy.Handle
    End Sub
End Class
End Namespace
