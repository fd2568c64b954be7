' Holds one pair of duty cycle and demand values as doubles for data binding. Each property setter
' stores its value and then raises PropertyChanged with the property's name, so bound views
' refresh.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports FentaFen.Programming


''' <summary>
''' Contains the Demand and Duty Cycle information that 
''' is documented in MPT-29 test procedure
''' </summary>
''' <remarks>
''' Edit Narrative:
'''     09/26/2013  Add Class
''' </remarks>
Public Class PWMDemand_MPT_29
    Implements INotifyPropertyChanged
#Region "Private"
    Private _DutyCycle As Double
    Private _Demand As Double
#End Region
#Region "Properties"
    Public Property Demand() As Double
        Get
            Return _Demand
        End Get
        Set(ByVal value As Double)
            ' The field is set before the event is raised, so handlers that read Demand see the
            ' new value.
            _Demand = value
            RaisePropertyChanged("Demand")
        End Set
    End Property
    Public Property DutyCycle() As Double
        Get
            Return _DutyCycle
        End Get
        Set(ByVal value As Double)
            _DutyCycle = value
            RaisePropertyChanged("DutyCycle")
        End Set
    End Property
#End Region
#Region "Contructor"
    Public Sub New(ByVal p_DutyCycle As Double, _
                   ByVal p_Demand As Double)

        ' These go through the property setters, but no handler can be attached during
        ' construction, so the events reach nobody.
        DutyCycle = p_DutyCycle
        Demand = p_Demand
    End Sub
#End Region
#Region "Subroutine && Functions"
#Region "RaisePropertyChanged"
    Protected Sub RaisePropertyChanged(ByVal name As String)
        ' RaiseEvent does nothing when no handler is attached. The name must match the property
        ' name exactly, or bound targets will not update.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region
#End Region
End Class
