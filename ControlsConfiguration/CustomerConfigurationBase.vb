' Builds and hosts the product-specific customer configuration control for a given user memory
' object. The shared factory picks a derived control from the memory's MotorProductType, casts the
' memory to that product's memory subtype and passes it in along with the application. Assigning
' EE or ExpandedGrid drives the overridable ReadFromEE and UpdateUserInterface hooks, which do
' nothing here, so derived controls supply the real reading and repainting. Derived classes must
' override these hooks, DisableInteraction and the write-only label and image properties to get
' any behaviour.
Imports System.ComponentModel
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Objects
Imports ECM_Toolbox_Application

Public Class CustomerConfigurationBase

#Region "Constructors"

#End Region

#Region "Class Properties"

    Private m_ExpandedGrid As Boolean = False

    Protected i As UserMemory = Nothing

    Private m_App As ECMApplication = Nothing


    Public Shared Function CreateConfigurationControl(ByVal EE As UserMemory, ByVal app As ECMApplication, ByVal model As ECM_Model) As CustomerConfigurationBase
        CreateConfigurationControl = Nothing
        ' Null memory or application gives Nothing at once; Or evaluates both tests, which is
        ' harmless because neither can throw.
        If EE Is Nothing Or app Is Nothing Then
            Exit Function
        End If

        Dim returnValue As CustomerConfigurationBase
        returnValue = Nothing

        ' A product type with no matching Case leaves returnValue as Nothing, so callers must
        ' check the result.
        Select Case (EE.MotorProductType)

            ' Both i13 variants share one control class; the cast differs, and DirectCast throws
            ' InvalidCastException if the memory's runtime type does not match its product type.
            Case UserMemory.ProductTypes.Explorer_i13, UserMemory.ProductTypes.Explorer_i13_HV
                Dim configureCtl As Customer_Configuration_X13
                If EE.MotorProductType = UserMemory.ProductTypes.Explorer_i13 Then
                    configureCtl = New Customer_Configuration_X13(DirectCast(EE, UserMemoryX13), app)

                Else
                    configureCtl = New Customer_Configuration_X13(DirectCast(EE, UserMemoryX13_HV), app)
                End If
                ' Set after construction because the ExpandedGrid setter calls UpdateUserInterface
                ' on the built control.
                configureCtl.ExpandedGrid = app.ExpandedConfigureGridAllowed
                returnValue = configureCtl

            Case UserMemory.ProductTypes.CR59_ICE

                returnValue = New Customer_Configuration_CR59_ICE(DirectCast(EE, UserMemoryCR59ICE), app)
                returnValue.ExpandedGrid = app.ExpandedConfigureGridAllowed

            Case UserMemory.ProductTypes.CR59_Lorrovex

                returnValue = New Customer_Configuration_CR59_Lorrovex(DirectCast(EE, UserMemoryCR59Lorrovex), app)
                returnValue.ExpandedGrid = app.ExpandedConfigureGridAllowed

            Case UserMemory.ProductTypes.CRD3
                returnValue = New Customer_Configuration_3P0(EE, app)


            ' CRD3, CRD, Commander, DEC_Star, Endura, EndurA_Pro, the MPT and SyMAX_i56 and
            ' DEC_Star_EVRALIX branches never set ExpandedGrid, so it stays False for them.
            Case UserMemory.ProductTypes.CRD
                returnValue = New Customer_Configuration_59(EE, app)


            Case UserMemory.ProductTypes.Commander
                returnValue = New Customer_Configuration_5P0(EE, app)

            Case UserMemory.ProductTypes.DEC_Star
                Dim ctrl As New Customer_Configuration_DEC_Star(EE, app)
                ' DEC_Star is the only branch that calls ControlConfigComplete before the control
                ' is returned.
                ctrl.ControlConfigComplete()
                returnValue = ctrl

            Case UserMemory.ProductTypes.Explorer_i10

                ' ZALVOLORUser is copied from app.ForInternalUse for this and the next three
                ' product types and for SPa.
                returnValue = New Customer_Configuration_Xterior(DirectCast(EE, UserMemoryXterior), app) With {.ZALVOLORUser = app.ForInternalUse, .ExpandedGrid = app.ExpandedConfigureGridAllowed}

            Case UserMemory.ProductTypes.CR142_GAS

                returnValue = New Customer_Configuration_CR142_ICE(DirectCast(EE, UserMemoryCR142ICE), app) With {.ZALVOLORUser = app.ForInternalUse, .ExpandedGrid = app.ExpandedConfigureGridAllowed}

            Case UserMemory.ProductTypes.CR142_Arctic

                returnValue = New Customer_Configuration_CR142_Lorrovex(DirectCast(EE, UserMemoryCR142Lorrovex), app) With {.ZALVOLORUser = app.ForInternalUse, .ExpandedGrid = app.ExpandedConfigureGridAllowed}

            Case UserMemory.ProductTypes.Explorer_i20

                returnValue = New Customer_Configuration_FENVOVEL(DirectCast(EE, UserMemoryFENVOVEL), app) With {.ZALVOLORUser = app.ForInternalUse, .ExpandedGrid = app.ExpandedConfigureGridAllowed}

            Case UserMemory.ProductTypes.SPa
                returnValue = New Customer_Configuration_Spa(EE, app) With {.ZALVOLORUser = app.ForInternalUse, .ExpandedGrid = app.ExpandedConfigureGridAllowed}
           
            Case UserMemory.ProductTypes.Endura
                returnValue = New Customer_Configuration_Endura(DirectCast(EE, UserMemoryEndura), app)
            Case UserMemory.ProductTypes.EndurA_Pro
                returnValue = New Customer_Configuration_Endura_Pro(DirectCast(EE, UserMemoryEnduraPro), app)
            Case UserMemory.ProductTypes.MPT_28
                returnValue = New Customer_Configuration_MPT_28(DirectCast(EE, UserMemory_MPT_28), app)
            Case UserMemory.ProductTypes.SyMAX_i56
                ' SyMAX_i56 is the only branch that uses the model argument; every other branch
                ' ignores it.
                returnValue = New Customer_Configuration_SyMAX_i56(DirectCast(EE, UserMemorySyMAXi56), app, model)
            Case UserMemory.ProductTypes.DEC_Star_EVRALIX
                returnValue = New Customer_Configuration_DEC_Star_EVRALIX(EE, app)
            Case UserMemory.ProductTypes.MPT_35
                returnValue = New Customer_Configuration_MPT_35(EE, app)
        End Select

        Return returnValue
    End Function
   
    ''' <summary>
    ''' Returns True if the window is in Expanded mode.
    ''' </summary>
    Public Property ExpandedGrid() As Boolean
        Get
            Return m_ExpandedGrid
        End Get
        Set(ByVal value As Boolean)
            m_ExpandedGrid = value
            ' Passes the same values as the parameter defaults; with the empty base method this
            ' does nothing unless a derived class overrides it.
            UpdateUserInterface(True, UserMemory.OperatingMode.NONE)

        End Set
    End Property

    Public Overridable Property EE() As ECM_Objects.UserMemory
        Get
            Return i
        End Get
        Set(ByVal value As ECM_Objects.UserMemory)
            ' A null assignment is ignored and the previous memory object stays in place.
            If Not (value Is Nothing) Then
                i = value
                ' Reading runs before the repaint so the UI is drawn from the newly assigned
                ' memory.
                ReadFromEE()
                UpdateUserInterface()

            End If
        End Set
    End Property


#End Region

#Region "Methods"

    Protected Overridable Sub ReadFromEE()

    End Sub

    Public Overridable Sub DisableInteraction()

    End Sub

    ''' <summary>
    ''' Called with no arguments from the EE setter, so overrides must handle the defaults True and
    ''' OperatingMode.NONE.
    ''' </summary>
    Protected Overridable Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.NONE)

    End Sub

#End Region

#Region "Properties"

    <Category("Zentrix")>
    Public Property App() As ECMApplication
        Get
            Return m_App
        End Get
        Set(ByVal value As ECMApplication)
            m_App = value
        End Set
    End Property

    ''' <summary>
    ''' The base setter discards the value; a derived control must override it for the label to show
    ''' anything.
    ''' </summary>
    Public Overridable WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Like MotorTypeLabel, the image is dropped unless a derived control overrides this setter.
    ''' </summary>
    Public Overridable WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
        End Set
    End Property

#End Region


End Class
