Imports System.ComponentModel
Imports ECM_Objects

''' <summary>
''' One row of the MPT-29 discrete demand table: the demand of one tap and its limits, read from
''' and written to EE. In speed regulation the tap word holds the speed; otherwise it holds the
''' byte-scale demand shifted left by three bits.
''' </summary>
Public Class DiscreteDemand_MPT_29
    Implements INotifyPropertyChanged

    Public Sub New(ByVal p_DisplayName As String, ByVal p_EE As UserMemory_MPT_29, ByVal p_Tap As Integer)
        Me.EE = p_EE
        Me.Tap = p_Tap
        Me.DisplayName = p_DisplayName
    End Sub

    Public Property DisplayName As String
    Public Property EE As UserMemory_MPT_29
    Public Property Tap As Integer

    Public Property Demand() As Double
        Get
            If EE.RegMode = UserMemory.RegulationMode.SpeedRegulation Then
                Return EE.DiscreteSpeedInRPM(EE.Demand(Tap))
            End If
            Return EE.DemandFromByteValueByRegMode(EE.Demand(Tap) >> 3)
        End Get
        Set(ByVal value As Double)
            If EE.RegMode = UserMemory.RegulationMode.SpeedRegulation Then
                EE.Demand(Tap) = EE.DiscreteSpeedInWord(CInt(value))
            Else
                EE.Demand(Tap) = CType(EE.ProperLimitInByte(value) << 3, Short)
            End If
            RaisePropertyChanged("Demand")
        End Set
    End Property

    Public Property MinLimit() As Double
        Get
            Return EE.LimitFromByteValueByRegMode(EE.DemandLimit(Tap, UserMemory_MPT_29.TapLimit.MinLimit))
        End Get
        Set(ByVal value As Double)
            EE.DemandLimit(Tap, UserMemory_MPT_29.TapLimit.MinLimit) = EE.ProperLimitInByte(value)
            RaisePropertyChanged("MinLimit")
        End Set
    End Property

    Public Property MaxLimit() As Double
        Get
            Return EE.LimitFromByteValueByRegMode(EE.DemandLimit(Tap, UserMemory_MPT_29.TapLimit.MaxLimit))
        End Get
        Set(ByVal value As Double)
            EE.DemandLimit(Tap, UserMemory_MPT_29.TapLimit.MaxLimit) = EE.ProperLimitInByte(value)
            RaisePropertyChanged("MaxLimit")
        End Set
    End Property

    Protected Sub RaisePropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
