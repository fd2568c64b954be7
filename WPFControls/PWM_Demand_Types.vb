' Two bindable view-model classes sit between the UI and a UserMemory42fr object. They turn the
' memory's Slew_Rate enum values into plain Double rates and back, and DiscreteDemand also
' converts a per-tap demand through the memory object's ProperDemand and ProperDemandInByte. Every
' slew property reads and writes EE directly on each access and caches nothing, so EE, and for
' DiscreteDemand also Tap, must be assigned before any slew or demand property is touched. Each
' setter stores first and then raises PropertyChanged with its own property name, which is what
' WPF bindings listen for. PWMDemand keeps Demand and DutyCycle as plain local values, unlike its
' slew properties.
Imports System.ComponentModel
Imports ECM_Objects

''' <summary>
''' This class is used to hold the Demand and Slew settings and any other logic needed for PWM Demand Control
''' </summary>
''' <remarks>This is basically just a template for the actual controls which are implemented in 1 location (RPM Speed Profile) in the device/subassembly presenter viewmodel</remarks>
Public Class PWMDemand
    Implements INotifyPropertyChanged

#Region " Declarations + Init "
    ''' <summary>
    ''' Assigns through the properties rather than the fields, so each assignment already raises
    ''' PropertyChanged. EE is not set here and stays Nothing until a caller assigns it, so
    ''' VspOnSlew and VspOffSlew cannot be read before that.
    ''' </summary>
    Public Sub New(ByVal p_DutyCycle As Double, ByVal p_Demand As Double)
        Me.DutyCycle = p_DutyCycle
        Me.Demand = p_Demand
    End Sub 'New


#End Region 'Declarations + Init

#Region " Properties "

    ''' <summary>
    ''' Backing field for DutyCycle, declared away from its property; it starts at 0 until the
    ''' constructor runs.
    ''' </summary>
    Private _DutyCycle As Double

    ''' <summary>
    ''' A stored number only: unlike DiscreteDemand.Demand, this value is never converted or written
    ''' into EE.
    ''' </summary>
    Public Property Demand As Double
        Get
            Return _Demand
        End Get
        Set(ByVal value As Double)
            _Demand = value
            RaisePropertyChanged("Demand")
        End Set
    End Property
    Private _Demand As Double

    Public Property DutyCycle As Double
        Get
            Return _DutyCycle
        End Get
        Set(ByVal value As Double)
            _DutyCycle = value
            RaisePropertyChanged("DutyCycle")
        End Set
    End Property

    ''' <summary>
    ''' The getter maps the enum held in EE.VspSlewOn to one of sixteen fixed rates; for example,
    ''' slew_rate_45_5 gives 45.5. Any enum value outside those sixteen cases throws
    ''' InvalidEnumArgumentException instead of returning a default.
    ''' </summary>
    Public Property VspOnSlew() As Double
        Get
            Select Case EE.VspSlewOn
                Case UserMemory.Slew_Rate.slew_rate_3_2
                    Return 3.2
                Case UserMemory.Slew_Rate.slew_rate_11_1
                    Return 11.1
                Case UserMemory.Slew_Rate.slew_rate_22_1
                    Return 22.1
                Case UserMemory.Slew_Rate.slew_rate_30_3
                    Return 30.3
                Case UserMemory.Slew_Rate.slew_rate_39_0
                    Return 39.0
                Case UserMemory.Slew_Rate.slew_rate_45_5
                    Return 45.5
                Case UserMemory.Slew_Rate.slew_rate_51_2
                    Return 51.2
                Case UserMemory.Slew_Rate.slew_rate_58_5
                    Return 58.5
                Case UserMemory.Slew_Rate.slew_rate_68_3
                    Return 68.3
                Case UserMemory.Slew_Rate.slew_rate_74_5
                    Return 74.5
                Case UserMemory.Slew_Rate.slew_rate_81_9
                    Return 81.9
                Case UserMemory.Slew_Rate.slew_rate_91_0
                    Return 91.0
                Case UserMemory.Slew_Rate.slew_rate_102_4
                    Return 102.4
                Case UserMemory.Slew_Rate.slew_rate_117_0
                    Return 117.0
                Case UserMemory.Slew_Rate.slew_rate_136_5
                    Return 136.5
                Case UserMemory.Slew_Rate.slew_rate_163_8
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(ByVal value As Double)
            ' Select Case compares the Double for exact equality, so only the sixteen literal
            ' values below are accepted. 45.5 maps to slew_rate_45_5, while a computed 45.50001
            ' falls to Case Else and throws. Feed values from the same list, such as
            ' DiscreteDemand.SlewChoices.
            Select Case value
                Case 3.2
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_3_2
                Case 11.1
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_11_1
                Case 22.1
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_22_1
                Case 30.3
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_30_3
                Case 39.0
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_39_0
                Case 45.5
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_45_5
                Case 51.2
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_51_2
                Case 58.5
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_58_5
                Case 68.3
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_68_3
                Case 74.5
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_74_5
                Case 81.9
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_81_9
                Case 91.0
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_91_0
                Case 102.4
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_102_4
                Case 117.0
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_117_0
                Case 136.5
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_136_5
                Case 163.8
                    EE.VspSlewOn = UserMemory.Slew_Rate.slew_rate_163_8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            ' Reached only when one of the cases matched. After a throw, EE.VspSlewOn keeps its
            ' old value and no notification is sent.
            RaisePropertyChanged("VspOnSlew")
        End Set
    End Property
    ''' <summary>
    ''' Same sixteen-value mapping as VspOnSlew, but against EE.VspSlewOff. The two settings are
    ''' read and written independently, so changing one never touches the other.
    ''' </summary>
    Public Property VspOffSlew() As Double
        Get
            Select Case EE.VspSlewOff
                Case UserMemory.Slew_Rate.slew_rate_3_2
                    Return 3.2
                Case UserMemory.Slew_Rate.slew_rate_11_1
                    Return 11.1
                Case UserMemory.Slew_Rate.slew_rate_22_1
                    Return 22.1
                Case UserMemory.Slew_Rate.slew_rate_30_3
                    Return 30.3
                Case UserMemory.Slew_Rate.slew_rate_39_0
                    Return 39.0
                Case UserMemory.Slew_Rate.slew_rate_45_5
                    Return 45.5
                Case UserMemory.Slew_Rate.slew_rate_51_2
                    Return 51.2
                Case UserMemory.Slew_Rate.slew_rate_58_5
                    Return 58.5
                Case UserMemory.Slew_Rate.slew_rate_68_3
                    Return 68.3
                Case UserMemory.Slew_Rate.slew_rate_74_5
                    Return 74.5
                Case UserMemory.Slew_Rate.slew_rate_81_9
                    Return 81.9
                Case UserMemory.Slew_Rate.slew_rate_91_0
                    Return 91.0
                Case UserMemory.Slew_Rate.slew_rate_102_4
                    Return 102.4
                Case UserMemory.Slew_Rate.slew_rate_117_0
                    Return 117.0
                Case UserMemory.Slew_Rate.slew_rate_136_5
                    Return 136.5
                Case UserMemory.Slew_Rate.slew_rate_163_8
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(ByVal value As Double)
            ' Exact Double matching again: a value not in the sixteen literals throws before
            ' EE.VspSlewOff is assigned.
            Select Case value
                Case 3.2
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_3_2
                Case 11.1
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_11_1
                Case 22.1
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_22_1
                Case 30.3
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_30_3
                Case 39.0
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_39_0
                Case 45.5
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_45_5
                Case 51.2
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_51_2
                Case 58.5
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_58_5
                Case 68.3
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_68_3
                Case 74.5
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_74_5
                Case 81.9
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_81_9
                Case 91.0
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_91_0
                Case 102.4
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_102_4
                Case 117.0
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_117_0
                Case 136.5
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_136_5
                Case 163.8
                    EE.VspSlewOff = UserMemory.Slew_Rate.slew_rate_163_8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            ' Raised only after a successful write, so listeners never see a change that did not
            ' reach EE.
            RaisePropertyChanged("VspOffSlew")
        End Set
    End Property

    ''' <summary>
    ''' The memory object that both slew properties read and write on every access. Replacing it
    ''' raises only "EE", so bindings on VspOnSlew and VspOffSlew keep showing values from the
    ''' previous object until something re-reads them.
    ''' </summary>
    Public Property EE As UserMemory42fr
        Get
            Return _EE
        End Get
        Set(ByVal value As UserMemory42fr)
            _EE = value
            RaisePropertyChanged("EE")
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing; the constructor does not set it.
    ''' </summary>
    Private _EE As UserMemory42fr


#End Region 'Properties

#Region " INotifyPropertyChanged Members "
    ''' <summary>
    ''' The name passed in must match the property name exactly, because WPF bindings match on that
    ''' string. RaiseEvent with no subscribers does nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region
End Class

''' <summary>
''' This class is used to hold the Demand and Slew settings and any other logic needed for Discrete Demand Control
''' </summary>
''' <remarks>This is basically just a template for the actual controls which are implemented in 1 location (Digital Tap) in the device/subassembly presenter viewmodel</remarks>
Public Class DiscreteDemand
    Implements INotifyPropertyChanged

#Region " Declarations + Init "
    ''' <summary>
    ''' EE and Tap are assigned before DisplayName, and both must be valid before OnSlew, OffSlew or
    ''' Demand is used, since all three address EE by Tap.
    ''' </summary>
    Public Sub New(ByVal p_DisplayName As String, ByVal p_EE As UserMemory42fr, ByVal p_Tap As Integer)
        Me.EE = p_EE
        Me.Tap = p_Tap
        Me.DisplayName = p_DisplayName
    End Sub 'New


#End Region 'Declarations + Init

#Region " Properties "

    ''' <summary>
    ''' A label only: it is stored here and has no link to EE or Tap.
    ''' </summary>
    Public Property DisplayName As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
            RaisePropertyChanged("DisplayName")
        End Set
    End Property
    Private _DisplayName As String
    ''' <summary>
    ''' Reads the on-slew entry that Tap selects in EE, so several DiscreteDemand objects sharing
    ''' one EE with different Tap values address separate entries. The mapping is the same sixteen
    ''' cases as PWMDemand, and an unmatched enum throws InvalidEnumArgumentException.
    ''' </summary>
    Public Property OnSlew() As Double
        Get
            Select Case EE.SlewOn(Tap)
                Case UserMemory.Slew_Rate.slew_rate_3_2
                    Return 3.2
                Case UserMemory.Slew_Rate.slew_rate_11_1
                    Return 11.1
                Case UserMemory.Slew_Rate.slew_rate_22_1
                    Return 22.1
                Case UserMemory.Slew_Rate.slew_rate_30_3
                    Return 30.3
                Case UserMemory.Slew_Rate.slew_rate_39_0
                    Return 39.0
                Case UserMemory.Slew_Rate.slew_rate_45_5
                    Return 45.5
                Case UserMemory.Slew_Rate.slew_rate_51_2
                    Return 51.2
                Case UserMemory.Slew_Rate.slew_rate_58_5
                    Return 58.5
                Case UserMemory.Slew_Rate.slew_rate_68_3
                    Return 68.3
                Case UserMemory.Slew_Rate.slew_rate_74_5
                    Return 74.5
                Case UserMemory.Slew_Rate.slew_rate_81_9
                    Return 81.9
                Case UserMemory.Slew_Rate.slew_rate_91_0
                    Return 91.0
                Case UserMemory.Slew_Rate.slew_rate_102_4
                    Return 102.4
                Case UserMemory.Slew_Rate.slew_rate_117_0
                    Return 117.0
                Case UserMemory.Slew_Rate.slew_rate_136_5
                    Return 136.5
                Case UserMemory.Slew_Rate.slew_rate_163_8
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(ByVal value As Double)
            ' Exact Double comparison: only values equal to one of the SlewChoices literals are
            ' written, and 102.4 becomes slew_rate_102_4. Anything else throws and leaves
            ' EE.SlewOn(Tap) unchanged.
            Select Case value
                Case 3.2
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_3_2
                Case 11.1
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_11_1
                Case 22.1
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_22_1
                Case 30.3
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_30_3
                Case 39.0
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_39_0
                Case 45.5
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_45_5
                Case 51.2
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_51_2
                Case 58.5
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_58_5
                Case 68.3
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_68_3
                Case 74.5
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_74_5
                Case 81.9
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_81_9
                Case 91.0
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_91_0
                Case 102.4
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_102_4
                Case 117.0
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_117_0
                Case 136.5
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_136_5
                Case 163.8
                    EE.SlewOn(Tap) = UserMemory.Slew_Rate.slew_rate_163_8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            ' Reached only after a matching case has written the entry for this Tap.
            RaisePropertyChanged("OnSlew")
        End Set
    End Property
    ''' <summary>
    ''' Mirrors OnSlew for the off-slew entry at the same Tap, with the same mapping and the same
    ''' throw on an unknown enum.
    ''' </summary>
    Public Property OffSlew() As Double
        Get
            Select Case EE.SlewOff(Tap)
                Case UserMemory.Slew_Rate.slew_rate_3_2
                    Return 3.2
                Case UserMemory.Slew_Rate.slew_rate_11_1
                    Return 11.1
                Case UserMemory.Slew_Rate.slew_rate_22_1
                    Return 22.1
                Case UserMemory.Slew_Rate.slew_rate_30_3
                    Return 30.3
                Case UserMemory.Slew_Rate.slew_rate_39_0
                    Return 39.0
                Case UserMemory.Slew_Rate.slew_rate_45_5
                    Return 45.5
                Case UserMemory.Slew_Rate.slew_rate_51_2
                    Return 51.2
                Case UserMemory.Slew_Rate.slew_rate_58_5
                    Return 58.5
                Case UserMemory.Slew_Rate.slew_rate_68_3
                    Return 68.3
                Case UserMemory.Slew_Rate.slew_rate_74_5
                    Return 74.5
                Case UserMemory.Slew_Rate.slew_rate_81_9
                    Return 81.9
                Case UserMemory.Slew_Rate.slew_rate_91_0
                    Return 91.0
                Case UserMemory.Slew_Rate.slew_rate_102_4
                    Return 102.4
                Case UserMemory.Slew_Rate.slew_rate_117_0
                    Return 117.0
                Case UserMemory.Slew_Rate.slew_rate_136_5
                    Return 136.5
                Case UserMemory.Slew_Rate.slew_rate_163_8
                    Return 163.8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
        End Get
        Set(ByVal value As Double)
            ' Same exact-match rule as OnSlew's setter; the write goes to EE.SlewOff(Tap).
            Select Case value
                Case 3.2
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_3_2
                Case 11.1
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_11_1
                Case 22.1
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_22_1
                Case 30.3
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_30_3
                Case 39.0
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_39_0
                Case 45.5
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_45_5
                Case 51.2
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_51_2
                Case 58.5
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_58_5
                Case 68.3
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_68_3
                Case 74.5
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_74_5
                Case 81.9
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_81_9
                Case 91.0
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_91_0
                Case 102.4
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_102_4
                Case 117.0
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_117_0
                Case 136.5
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_136_5
                Case 163.8
                    EE.SlewOff(Tap) = UserMemory.Slew_Rate.slew_rate_163_8
                Case Else
                    Throw New InvalidEnumArgumentException
            End Select
            ' Not reached when Case Else throws, so a rejected value raises no notification.
            RaisePropertyChanged("OffSlew")
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the raw demand stored for this Tap after EE.ProperDemand converts it. The
    ''' setter converts the incoming value the other way with ProperDemandInByte, so a read after a
    ''' write returns ProperDemand(ProperDemandInByte(value)), which may differ from the value
    ''' exactly as set.
    ''' </summary>
    Public Property Demand() As Double
        Get
            ' Conversion happens on every read, so the result follows whatever EE currently holds
            ' for this Tap.
            Return EE.ProperDemand(EE.Demand(Tap))
        End Get
        Set(ByVal value As Double)
            'update the UserMemory speed config for the lowest and highest speeds if either is exceeded
            EE.UpdateSpeedRange(value, EE.ProperDemand(EE.Demand(Tap)))
            'convert from percent to byte by proper demand
            EE.Demand(Tap) = EE.ProperDemandInByte(value)
            ' Before this point, UpdateSpeedRange received the new value and the previous demand,
            ' which was read before Demand(Tap) was overwritten. Swapping those two calls would
            ' pass the new value in both arguments.
            RaisePropertyChanged("Demand")
        End Set
    End Property

    ''' <summary>
    ''' This property must be set when the class is initialized
    ''' </summary>
    Public Property EE As UserMemory42fr
        Get
            ' Every slew and demand access goes through this object, so it must not be Nothing
            ' when those properties are used.
            Return _EE
        End Get
        Set(ByVal value As UserMemory42fr)
            ' Replacing EE raises only "EE". OnSlew, OffSlew and Demand are not re-announced, even
            ' though they now read from a different object.
            _EE = value
            RaisePropertyChanged("EE")
        End Set
    End Property

    ''' <summary>
    ''' Backing field; it is set from the constructor's p_EE argument.
    ''' </summary>
    Private _EE As UserMemory42fr

    ''' <summary>
    ''' This property must be set when the class is initialized
    ''' </summary>
    Public Property Tap As Integer
        Get
            ' Used as the index for SlewOn, SlewOff and Demand on EE, so it selects which stored
            ' entries this object reads and writes.
            Return _Tap
        End Get
        Set(ByVal value As Integer)
            ' Changing Tap raises only "Tap", so bound OnSlew, OffSlew and Demand values keep
            ' showing the previous tap's data until re-read.
            _Tap = value
            RaisePropertyChanged("Tap")
        End Set
    End Property

    ''' <summary>
    ''' Backing field for Tap; it defaults to 0 until the constructor assigns p_Tap.
    ''' </summary>
    Private _Tap As Integer

#End Region 'Properties

#Region "Constants"

    ''' <summary>
    ''' Returns the sixteen rates that the slew setters accept, in ascending order, as a new array
    ''' on each call, so a caller that edits the array changes nothing here. These literals must
    ''' stay identical to the Case values in the setters, or a listed choice would throw when
    ''' selected.
    ''' </summary>
    Public ReadOnly Property SlewChoices() As Double()
        Get
            Return New Double() {3.2, 11.1, 22.1, 30.3, 39.0, 45.5, 51.2, 58.5,
                                 68.3, 74.5, 81.9, 91.0, 102.4, 117.0, 136.5, 163.8}
        End Get
    End Property
#End Region

#Region " INotifyPropertyChanged Members "
    ''' <summary>
    ''' Same helper as in PWMDemand. Each setter calls it after storing, so handlers that read the
    ''' property see the new value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
    ''' <summary>
    ''' The INotifyPropertyChanged event that WPF bindings subscribe to. It is raised with the
    ''' property names given to RaisePropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region
End Class
