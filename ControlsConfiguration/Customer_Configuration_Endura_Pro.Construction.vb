' Sets up the Endura Pro customer configuration form. The constructor initializes the designer
' controls and UI defaults, and shows the low-speed-limit selector only when the license allows a
' lower minimum RPM. It then stores the application and assigns the user memory, which triggers a
' refresh of the form. Because assigning EE reloads the screen, it comes after the defaults and
' license-based visibility are applied.
Option Strict On
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.IO
Imports C1.Win.C1Chart
Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib
Imports ECM_ComPort_IO_Lib
Imports Motors


Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

#Region "Declarations"


#End Region

    Public Sub New(ByVal EE As ECM_Objects.UserMemoryEnduraPro, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Call SetUIDefaults()
        With ecmApp.License
            If .AllowLowerMinRPMX13 OrElse .AllowLowerMinRPM_Endura_Pro Then

                lblLowSpdLim.Visible = True
                cboLowSpdLim.Visible = True
            Else

                lblLowSpdLim.Visible = False
                cboLowSpdLim.Visible = False
            End If
        End With
        App = ecmApp
        Me.EE = CType(EE, UserMemory)

    End Sub
    Public Overrides Property EE As UserMemory
        Get
            Return m_EE
        End Get
        Set(value As UserMemory)
            ' The first assignment, or a value of the same runtime type, replaces the reference.
            ' Any other value has its properties copied into the existing object, so m_EE keeps
            ' its Endura Pro type.
            If CommonFunctions.IsNothing(m_EE) OrElse value.GetType.Equals(m_EE.GetType) Then
                m_EE = CType(value, ECM_Objects.UserMemoryEnduraPro)
            Else
                m_EE.CopyMemoryProperties(value)
            End If
            ReadFromEE()
            UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.EP)
        End Set
    End Property
    Public Property EE1() As ECM_Objects.UserMemoryEnduraPro

        Get
            Return m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemoryEnduraPro)

            ' A Nothing value is ignored. _IsLoading stays True during the refresh, and unlike EE
            ' this setter does not call ReadFromEE.
            If Not CommonFunctions.IsNothing(Value) Then
                _IsLoading = True
                m_EE = Value
                UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.EP)
                _IsLoading = False

            End If
        End Set

    End Property
    Private ReadOnly Property EEIsSet As Boolean
        Get
            Return EE IsNot Nothing
        End Get
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "CONTROLS"
    Private WithEvents tapsgrid As C1FlexGrid

#End Region

End Class
