' A user control that lists the available macros twice, in two list boxes, shows the selected
' macro's description under each, and reads user memory from the device on a test click. Both
' lists are filled from MacroInfo.GetMacros when the control loads. EE and App must be set before
' the test button is clicked, because the click handler dereferences both without checks.
Option Strict On
Imports ECM_Objects

Partial Public Class MacroEditor
    Inherits System.Windows.Forms.UserControl

#Region "properties"
    Private WithEvents m_EE As UserMemory
    Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            ' Nothing is ignored, so once assigned, EE cannot be cleared; until then m_EE stays
            ' Nothing.
            If value IsNot Nothing Then
                Me.m_EE = CType(value, UserMemory) 'user memory structure
            End If
        End Set
    End Property

    Private X13App As ECM_Toolbox_Application.ECMApplication
    Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return X13App
        End Get
        Set(ByVal value As ECM_Toolbox_Application.ECMApplication)
            X13App = value
        End Set
    End Property
#End Region

#Region "Enum"
    Enum Mode
        hexval = 0
        decval = 1
        ascval = 2
    End Enum
#End Region

#Region "member variable"
    Private Initialized As Boolean = False
    ''' <summary>
    ''' The display mode starts as decimal until DisplayMode is set.
    ''' </summary>
    Private CurrentMode As Mode = Mode.decval

#End Region

#Region "properties"
    Property DisplayMode() As Mode
        Get
            Return CurrentMode
        End Get
        Set(ByVal value As Mode)
            CurrentMode = value
        End Set
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The list is cleared first, so calling this again rebuilds it without duplicate entries.
    ''' </summary>
    Private Sub LoadMacroList1()
        Dim MacroList As MacroInfos
        Dim mi As MacroInfo
        MacroList = MacroInfo.GetMacros()
        Me.lbMacroList1.Items.Clear()
        For Each mi In MacroList
            Me.lbMacroList1.Items.Add(mi)
        Next

    End Sub

    Private Sub LoadMacroList2()
        Dim MacroList As MacroInfos
        Dim mi As MacroInfo
        MacroList = MacroInfo.GetMacros()
        Me.lbMacroList2.Items.Clear()
        For Each mi In MacroList
            Me.lbMacroList2.Items.Add(mi)
        Next

    End Sub
#End Region

    Private Sub MacroEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadMacroList1()
        LoadMacroList2()
    End Sub

    Private Sub lbMacroList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbMacroList1.SelectedIndexChanged
        Try
            ' When the selection is cleared, SelectedItem is Nothing and reading Description
            ' throws; the empty Catch leaves the previous status text in place.
            Me.sb1.Text = CType(Me.lbMacroList1.SelectedItem, MacroInfo).Description
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbMacroList2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbMacroList2.SelectedIndexChanged
        Try
            Me.sb2.Text = CType(Me.lbMacroList2.SelectedItem, MacroInfo).Description
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim ok As Boolean
        ' The memory map type and secondary black-box type of the current EE are requested first,
        ' and user memory is then read into that same object.
        App.ComPort.RequestMemoryMapType(m_EE.MemoryMapType, m_EE.SecondaryUserMemory.BlakBoxType, True)
        ok = App.ComPort.ReadUserMemory(m_EE)

    End Sub

End Class
