Imports System.Data.SqlClient
Imports System.ComponentModel
Imports ECM_Objects.Globals
Imports System.Windows
Imports Controls_Configuration
Imports ECM_Objects
Imports FentaFen.Reports
Imports ECM_Objects.Logging
Imports ECM_Objects.MotorProductTypes
Imports ECM_Objects.ECM_Model
Imports ECMProxy.ProductDescriptions
Imports vbAccelerator.Components.ListBarControl

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Private variables"
#End Region

#Region "Properties"

    ''' <summary>
    ''' ProductType is a private pass-through to m_ProductType with no checks on set. MenuStart
    ''' reads it to choose which customer configuration control to validate. If it is not updated
    ''' when the active editor's product changes, the search looks for another control's name, finds
    ''' nothing, and validates nothing.
    ''' </summary>
    Private Property ProductType() As UserMemory.ProductTypes
        Get
            Return m_ProductType
        End Get
        Set(value As UserMemory.ProductTypes)
            m_ProductType = value
        End Set
    End Property
    ''' <summary>
    ''' MotorTypeDictionary exposes _allMPTs as it is, with no null check and no copy.
    ''' </summary>
    Public Property MotorTypeDictionary() As MotorProductTypes
        Get
            Return _allMPTs
        End Get
        Set(value As MotorProductTypes)
            _allMPTs = value
        End Set
    End Property

#End Region

#Region "Events Procedures"

    ''' <summary>
    ''' Load runs once, before the form is first shown. The style flags are set before
    ''' ResizeBackgroundImage and InitializeStatusBar, so the first paint already uses double
    ''' buffering. The title is built from GetApplicationVersionDisplay at that moment, and among
    ''' these handlers Me.Text is set only here.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Double buffering with all painting in WM_PAINT keeps the scaled background image from
        ' flickering. ResizeRedraw repaints the whole client area on every size change.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        '--- Set original background image size for later resizing.
        Call ResizeBackgroundImage()

        ' The window title carries the version string so it is visible in every screenshot of the
        ' tool.
        Me.Text = "ECM Toolbox " & "- v" + ECM_Objects.Globals.GetApplicationVersionDisplay()

        InitializeStatusBar()

    End Sub

    ''' <summary>
    ''' Resize fires on every size change, so ResizeBackgroundImage runs here as well as in Load.
    ''' Because ResizeRedraw is set in Load, the form then repaints its whole client area with the
    ''' newly scaled image.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        '--- Resize background image on resize.
        Call ResizeBackgroundImage()
    End Sub

    ''' <summary>
    ''' The handler rebuilds the Enabled state of the File menu and toolbar commands from the type
    ''' of ActiveMdiChild. It runs each time a child is activated and when the last child closes,
    ''' when ActiveMdiChild is Nothing. Each branch assigns all the menu commands it manages, so the
    ''' result does not depend on which child was active before. The one exception is
    ''' mnuFileAppPgmSaveLegacy2P3, which no branch sets back to False.
    ''' </summary>
    Private Sub frmMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        ' Group/macro Save saves the group/macro editor.
        mnuFileGroupSave.Enabled = TypeOf ActiveMdiChild Is frmMacros
        ' The toolbar copy of the group/macro Save follows the menu item. The Grps/Macs group is
        ' indexed only when group and macro functions are allowed, so that group need not exist
        ' otherwise.
        If Globals.App.AllowGroupAndMacroFunctions Then vlbMainToolbar.Groups("Grps/Macs").Items("SaveGMFile").Enabled = mnuFileGroupSave.Enabled
        If Not ActiveMdiChild Is Nothing Then
            ' Print only needs some child to be active. Every child type, including ones no later
            ' branch recognises, gets Print enabled.
            mnuFilePrint.Enabled = True
            ' Exact type matching is used here, while MenuStart uses TypeOf. A subclass of
            ' frmEditor or frmWPFEditor would therefore fall into the final Else branch and have
            ' every file command except Print disabled.
            If ActiveMdiChild.GetType Is GetType(frmEditor) Then
                ' DirectCast cannot fail here because the exact type was just compared. Model and
                ' its PublicationStatus are read without a Nothing check, so an editor must have a
                ' Model before it is activated.
                Dim ed As frmEditor = DirectCast(Me.ActiveMdiChild, frmEditor)
                mnuFileAirflowSave.Enabled = False
                ' The Airflow toolbar group is only looked up when airflow functions are allowed.
                ' Keep this guard when adding commands to that group.
                If (Globals.App.AllowAirflowFunctions) Then
                    CType(vlbMainToolbar.Groups("Airflow"), ListBarGroup).Items("SaveAFSession").Enabled = False
                End If
                ' Editor command rules by publication state. Published enables every read, write
                ' and save command. RestrictedActive enables only motor write, program write and
                ' Save As. Any other state disables all of them. Airflow save stays off because an
                ' editor has no airflow session.
                If (ed.Model.PublicationStatus = PubState.Published) Then
                    mnuFileReadMotor.Enabled = True
                    mnuFileWriteMotor.Enabled = True
                    mnuFileSave.Enabled = True
                    mnuFileAppPgmSave.Enabled = True
                    mnuFileAppPgmRead.Enabled = True
                    mnuFileAppPgmWrite.Enabled = True
                    ' Unlike the airflow and fallback branches, the editor branches index the
                    ' Apps/Pgms group with no AllowApplicationAndProgramFunctions check. That
                    ' group must therefore be present whenever an editor can be activated.
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = True
                Else
                    ' Trace for a RestrictedActive model: menu Read Motor, Save, program Save and
                    ' program Read go off, and toolbar SaveAPPgm and ReadAPMotor go off. Toolbar
                    ' Save As, menu Write Motor, program Write and toolbar WriteAPMotor come on.
                    ' For any other non-Published state all ten of these commands are off.
                    mnuFileReadMotor.Enabled = False
                    mnuFileSave.Enabled = False
                    mnuFileAppPgmSave.Enabled = False
                    mnuFileAppPgmRead.Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = False
                    If (ed.Model.PublicationStatus = PubState.RestrictedActive) Then
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = True
                    Else
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = False
                    End If
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = False
                    If (ed.Model.PublicationStatus = PubState.RestrictedActive) Then
                        mnuFileWriteMotor.Enabled = True
                        mnuFileAppPgmWrite.Enabled = True
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = True
                    Else
                        mnuFileWriteMotor.Enabled = False
                        mnuFileAppPgmWrite.Enabled = False
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = False
                    End If
                End If
                ' The legacy save is only turned on here, and only for models with no product type
                ' set.
                If (ed.Model.MotorProductType = UserMemory.ProductTypes.NoProductSet) Then
                    mnuFileAppPgmSaveLegacy2P3.Enabled = True
                End If
            ElseIf ActiveMdiChild.GetType Is GetType(frmWPFEditor) Then
                ' The frmWPFEditor branch repeats the frmEditor rules line for line, reading the
                ' same Model.PublicationStatus and Model.MotorProductType. A change to one
                ' branch's rules has to be made in both, or the two editor kinds will enable
                ' different commands.
                Dim ed As frmWPFEditor = DirectCast(Me.ActiveMdiChild, frmWPFEditor)
                mnuFileAirflowSave.Enabled = False
                If (Globals.App.AllowAirflowFunctions) Then
                    CType(vlbMainToolbar.Groups("Airflow"), ListBarGroup).Items("SaveAFSession").Enabled = False
                End If
                If (ed.Model.PublicationStatus = PubState.Published) Then
                    mnuFileReadMotor.Enabled = True
                    mnuFileWriteMotor.Enabled = True
                    mnuFileSave.Enabled = True
                    mnuFileAppPgmSave.Enabled = True
                    mnuFileAppPgmRead.Enabled = True
                    mnuFileAppPgmWrite.Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = True
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = True
                Else
                    mnuFileReadMotor.Enabled = False
                    mnuFileSave.Enabled = False
                    mnuFileAppPgmSave.Enabled = False
                    mnuFileAppPgmRead.Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = False
                    If (ed.Model.PublicationStatus = PubState.RestrictedActive) Then
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = True
                    Else
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = False
                    End If
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = False
                    If (ed.Model.PublicationStatus = PubState.RestrictedActive) Then
                        mnuFileWriteMotor.Enabled = True
                        mnuFileAppPgmWrite.Enabled = True
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = True
                    Else
                        mnuFileWriteMotor.Enabled = False
                        mnuFileAppPgmWrite.Enabled = False
                        CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = False
                    End If
                End If
                If (ed.Model.MotorProductType = UserMemory.ProductTypes.NoProductSet) Then
                    mnuFileAppPgmSaveLegacy2P3.Enabled = True
                End If
            ElseIf ActiveMdiChild.GetType Is GetType(frmAirflowCalc) Then
                ' An airflow calculator enables the shared Save and the airflow session save on
                ' menu and toolbar, keeps Print on, and turns every motor and program command off.
                ' The Airflow group is indexed here without the AllowAirflowFunctions check used
                ' in the other branches, so it must exist whenever this form can be active.
                mnuFileWriteMotor.Enabled = False
                mnuFileReadMotor.Enabled = False
                mnuFileSave.Enabled = True
                mnuFileAirflowSave.Enabled = True
                CType(vlbMainToolbar.Groups("Airflow"), ListBarGroup).Items("SaveAFSession").Enabled = True
                mnuFileAppPgmSave.Enabled = False
                mnuFileAppPgmRead.Enabled = False
                mnuFileAppPgmWrite.Enabled = False
                ' The Apps/Pgms toolbar group is only looked up when application and program
                ' functions are allowed.
                If Globals.App.AllowApplicationAndProgramFunctions Then
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = False
                End If
            Else
                ' Any other child type lands here, including frmMacros. Trace with frmMacros
                ' active: mnuFileGroupSave was set True at the top and Print at the start of this
                ' block, and everything set in this branch goes off. Group Save and Print are then
                ' the only file commands left on.
                mnuFileWriteMotor.Enabled = False
                mnuFileReadMotor.Enabled = False
                mnuFileSave.Enabled = False
                mnuFileAirflowSave.Enabled = False
                If (Globals.App.AllowAirflowFunctions) Then
                    CType(vlbMainToolbar.Groups("Airflow"), ListBarGroup).Items("SaveAFSession").Enabled = False
                End If
                mnuFileAppPgmSave.Enabled = False
                mnuFileAppPgmRead.Enabled = False
                mnuFileAppPgmWrite.Enabled = False
                If Globals.App.AllowApplicationAndProgramFunctions Then
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = False
                    CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = False
                End If
            End If
        Else
            ' With no child at all, Print also goes off. mnuFileGroupSave is already False because
            ' TypeOf Nothing Is frmMacros evaluates to False.
            mnuFilePrint.Enabled = False
            mnuFileWriteMotor.Enabled = False
            mnuFileReadMotor.Enabled = False
            mnuFileSave.Enabled = False
            mnuFileAirflowSave.Enabled = False
            If (Globals.App.AllowAirflowFunctions) Then
                CType(vlbMainToolbar.Groups("Airflow"), ListBarGroup).Items("SaveAFSession").Enabled = False
            End If
            mnuFileAppPgmSave.Enabled = False
            mnuFileAppPgmRead.Enabled = False
            mnuFileAppPgmWrite.Enabled = False
            If Globals.App.AllowApplicationAndProgramFunctions Then
                CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgm").Enabled = False
                CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("SaveAPPgmAs").Enabled = False
                CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("ReadAPMotor").Enabled = False
                CType(vlbMainToolbar.Groups("Apps/Pgms"), ListBarGroup).Items("WriteAPMotor").Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' MenuStart runs when a menu opens, before any command on it is chosen. Forcing validation
    ''' here makes the customer configuration on the Configure tab checked before a save or write
    ''' from the menu acts on it.
    ''' </summary>
    Private Sub frmMain_MenuStart(sender As Object, e As EventArgs) Handles Me.MenuStart

        'Handle current tab selected EVENTs here
        If TypeOf ActiveMdiChild Is frmEditor Then
            ' The TypeOf test admits frmEditor and its subclasses, so this CType always succeeds.
            ' frmWPFEditor children are handled here only if that type derives from frmEditor.
            Dim frmE = CType(ActiveMdiChild, frmEditor)
            ' A single index is reused by every case below, and each case resets it to 0 before
            ' scanning the tab's controls.
            Dim i As Int16 = 0
            ' SelectedTab is read without a Nothing check, so TabCtl1 must have a selected tab
            ' whenever a menu can open. Only the Configure tab leads to validation.
            If (frmE.TabCtl1.SelectedTab.Name = "tabConfigure") Then
                ' The validator is picked from this form's ProductType, not from the active
                ' editor's Model.MotorProductType, so the two must agree. The numbers are compared
                ' with the enum's underlying values. A product type not listed here gets no
                ' validation at all.
                Select Case ProductType
                    Case 6, 9, 11, 23, 25
                        'no config screen so no end tabs action needed
                    Case 8
                        i = 0
                        ' The index i advances in step with the For Each, so Controls(i) is always
                        ' the current cntrl. The loop stops at the first control with the expected
                        ' name. If no control on the tab has that name, nothing is validated and
                        ' no error is raised.
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            ' Controls holds only the tab's direct children. A configuration
                            ' control nested inside a panel or other container on the tab is not
                            ' found by this search.
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration8") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_CR142_Lorrovex).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 5
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            ' Trace for ProductType 5 with a Configure tab holding a label and
                            ' then Customer_Configuration3. With i at 0 the label's name fails the
                            ' test and i becomes 1. The next pass reads Controls(1), matches,
                            ' calls ForceValidation on it as Customer_Configuration_CR59_ICE and
                            ' leaves the loop.
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration3") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_CR59_ICE).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 12
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            ' The number in a control name does not follow the product-type
                            ' number. Type 12 looks for Customer_Configuration9, 7 for
                            ' Customer_Configuration2 and 10 for Customer_Configuration5, so each
                            ' pair must be kept exactly as listed.
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration9") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_CR59_Lorrovex).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 7
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration2") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_X13).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 10
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration5") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_Xterior).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 22
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            ' From this case on, except for type 29, the name searched for is the
                            ' same as the control type it is cast to.
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_Endura") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_Endura).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 26
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_Endura_Pro") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_Endura_Pro).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 28
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_MPT_28") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_MPT_28).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 29
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_MPT_29") Then
                                ' The control named "Customer_Configuration_MPT_29" is cast to the
                                ' Customer_Configuration_MPT_28 type here. A control with that
                                ' name but a different type throws InvalidCastException when a
                                ' menu opens.
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_MPT_28).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 24
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_DEC_Star") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_DEC_Star).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                    Case 27
                        i = 0
                        For Each cntrl As Control In frmE.TabCtl1.SelectedTab.Controls
                            If (frmE.TabCtl1.SelectedTab.Controls(i).Name = "Customer_Configuration_SyMAX_i56") Then
                                CType(frmE.TabCtl1.SelectedTab.Controls(i), Customer_Configuration_SyMAX_i56).ForceValidation()
                                Exit For
                            End If
                            i += 1
                        Next cntrl
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts are saved on every close of the main window, whether from the menu or from the
    ''' window frame.
    ''' </summary>
    Private Sub frmMain_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' save current tool bar shortcuts
        SaveToolbarShortcuts()

    End Sub

    ' helpers
    Public ReadOnly Property Valid_42fr As Boolean
        Get
            ' Each Valid_ property recomputes from the Globals.App flags on every read, with no
            ' caching, so a change to a flag shows at the next read. VB's Or on Booleans evaluates
            ' every operand. Valid_42fr is True when any one of its four flags is set, for example
            ' its PWM flag alone.
            Return (Globals.App.AllowApplicationAndProgramFunctions_42fr Or Globals.App.AllowGroupAndMacroFunctions_42fr Or Globals.App.AllowPWMFunctions_42fr Or Globals.App.AllowVirtualDevelopmentFunctions_42fr)
        End Get
    End Property
    ''' <summary>
    ''' Leapfrog, CR59_Lorrovex and CR142_Lorrovex depend on the application and program flag alone.
    ''' </summary>
    Public ReadOnly Property Valid_Leapfrog As Boolean
        Get
            Return Globals.App.AllowApplicationAndProgramFunctions_Leapfrog
        End Get
    End Property

    Public ReadOnly Property Valid_5_0 As Boolean
        Get
            ' Valid_5_0 combines airflow, application and program, and PWM flags. No group and
            ' macro flag is part of this test, so such a flag cannot make it True.
            Return (Globals.App.AllowAirflowFunctions_5_0 Or Globals.App.AllowApplicationAndProgramFunctions_5_0 Or Globals.App.AllowPWMFunctions_5_0)
        End Get
    End Property
    Public ReadOnly Property Valid_DEC_Star As Boolean
        Get
            ' Valid_DEC_Star tests the same three kinds of flag as Valid_5_0, each read with its
            ' own _DEC_Star suffix.
            Return (Globals.App.AllowAirflowFunctions_DEC_Star Or Globals.App.AllowApplicationAndProgramFunctions_DEC_Star Or Globals.App.AllowPWMFunctions_DEC_Star)
        End Get
    End Property
    Public ReadOnly Property Valid_3_0 As Boolean
        Get
            ' Valid_3_0 is the only check here that includes a PWM constant-speed flag. With only
            ' AllowPWMConstantSpeedFunctions_3_0 set, it still returns True.
            Return (Globals.App.AllowAirflowFunctions_3_0 Or Globals.App.AllowApplicationAndProgramFunctions_3_0 Or Globals.App.AllowGroupAndMacroFunctions_3_0 Or Globals.App.AllowPWMFunctions_3_0 Or Globals.App.AllowPWMConstantSpeedFunctions_3_0)
        End Get

    End Property
    Public ReadOnly Property Valid_MPT_35 As Boolean
        Get
            ' Valid_MPT_35, Valid_59_H and Valid_CR59_ICE each OR the same four kinds of flag:
            ' airflow, application and program, group and macro, and PWM.
            Return (Globals.App.AllowAirflowFunctions_MPT_35 Or Globals.App.AllowApplicationAndProgramFunctions_MPT_35 Or Globals.App.AllowGroupAndMacroFunctions_MPT_35 Or Globals.App.AllowPWMFunctions_MPT_35)
        End Get
    End Property
    Public ReadOnly Property Valid_59_H As Boolean
        Get
            Return (Globals.App.AllowAirflowFunctions_59_H Or Globals.App.AllowApplicationAndProgramFunctions_59_H Or Globals.App.AllowGroupAndMacroFunctions_59_H Or Globals.App.AllowPWMFunctions_59_H)
        End Get
    End Property
    Public ReadOnly Property Valid_CR59_ICE As Boolean
        Get
            Return (Globals.App.AllowAirflowFunctions_CR59_ICE Or Globals.App.AllowApplicationAndProgramFunctions_CR59_ICE Or Globals.App.AllowGroupAndMacroFunctions_CR59_ICE Or Globals.App.AllowPWMFunctions_CR59_ICE)

        End Get
    End Property
    Public ReadOnly Property Valid_CR59_Lorrovex As Boolean
        Get
            Return Globals.App.AllowApplicationAndProgramFunctions_CR59_Lorrovex
        End Get
    End Property
    Public ReadOnly Property Valid_CR142_Lorrovex As Boolean
        Get
            Return Globals.App.AllowApplicationAndProgramFunctions_CR142_Lorrovex

        End Get
    End Property
    Public ReadOnly Property Valid_CR142_ICE As Boolean
        Get
            ' Valid_CR142_ICE has no airflow flag in its test, so it is True only through its
            ' application and program, group and macro, or PWM flag.
            Return (Globals.App.AllowApplicationAndProgramFunctions_CR142_ICE Or Globals.App.AllowGroupAndMacroFunctions_CR142_ICE Or Globals.App.AllowPWMFunctions_CR142_Ice)

        End Get
    End Property

    Public ReadOnly Property Valid_X13 As Boolean
        Get
            ' Valid_X13 is True only when its application and program flag or its PWM flag is set.
            Return (Globals.App.AllowApplicationAndProgramFunctions_X13 Or Globals.App.AllowPWMFunctions_X13)

        End Get
    End Property
    ''' <summary>
    ''' Valid_WD reads the SpaECM flags.
    ''' </summary>
    Public ReadOnly Property Valid_WD As Boolean
        Get
            ' In place of a PWM flag, this test includes AllowEVRALIXSpaFunctions_SpaECM alongside
            ' the application and program flag and the group and macro flag.
            Return (Globals.App.AllowApplicationAndProgramFunctions_SpaECM Or Globals.App.AllowGroupAndMacroFunctions_SpaECM Or Globals.App.AllowEVRALIXSpaFunctions_SpaECM)

        End Get
    End Property
    Public ReadOnly Property Valid_FENVOVEL As Boolean
        Get
            ' Valid_FENVOVEL tests application and program, group and macro, and PWM flags, the
            ' same three kinds as Valid_Xterior.
            Return (Globals.App.AllowApplicationAndProgramFunctions_FENVOVEL Or Globals.App.AllowGroupAndMacroFunctions_FENVOVEL Or Globals.App.AllowPWMFunctions_FENVOVEL)
        End Get
    End Property
    ''' <summary>
    ''' Valid_Xterior reads the 142R flags.
    ''' </summary>
    Public ReadOnly Property Valid_Xterior As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_142R Or Globals.App.AllowGroupAndMacroFunctions_142R Or Globals.App.AllowPWMFunctions_142R)

        End Get
    End Property
    Public ReadOnly Property Valid_Endura As Boolean
        Get
            ' Valid_Endura, Valid_Endura_Pro, Valid_MPT_28, Valid_MPT_29 and Valid_SyMAX_i56 all
            ' use the same two-flag test of application and program or PWM, each with its own
            ' suffix. Valid_MPT_29 reads the _MPT_29 flags, not the _MPT_28 ones.
            Return (Globals.App.AllowApplicationAndProgramFunctions_Endura Or Globals.App.AllowPWMFunctions_Endura)
        End Get
    End Property
    Public ReadOnly Property Valid_Endura_Pro As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_Endura_Pro Or Globals.App.AllowPWMFunctions_Endura_Pro)
        End Get
    End Property
    Public ReadOnly Property Valid_MPT_28 As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_MPT_28 Or Globals.App.AllowPWMFunctions_MPT_28)
        End Get
    End Property
    Public ReadOnly Property Valid_MPT_29 As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_MPT_29 Or Globals.App.AllowPWMFunctions_MPT_29)
        End Get
    End Property
    Public ReadOnly Property Valid_SyMAX_i56 As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_SyMAX_i56 Or Globals.App.AllowPWMFunctions_SyMAX_i56)
        End Get
    End Property
    ''' <summary>
    ''' This is separate from Valid_DEC_Star. A DEC_Star_EVRALIX licence does not make Valid_DEC_Star
    ''' True, and a DEC_Star licence does not make this True.
    ''' </summary>
    Public ReadOnly Property Valid_DEC_Star_EVRALIX As Boolean
        Get
            Return (Globals.App.AllowApplicationAndProgramFunctions_DEC_Star_EVRALIX Or Globals.App.AllowPWMFunctions_DEC_Star_EVRALIX)
        End Get
    End Property

    ''' <summary>
    ''' Close runs first so the Closing handler saves the toolbar shortcuts before Application.Exit
    ''' ends the message loop.
    ''' </summary>
    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        Me.Close()
        System.Windows.Forms.Application.Exit()
    End Sub

#End Region

End Class
