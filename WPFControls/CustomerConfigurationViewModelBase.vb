' Holds an application object, a user-memory object, a motor type label and a motor type image for
' WPF data binding, and raises PropertyChanged with the property name from each setter that
' changes something. The image is set indirectly: assigning a URI string to MotorTypeImageSource
' builds a fresh bitmap and announces MotorTypeImage, which is the property bindings should read.
Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Toolbox_Application

Public Class CustomerConfigurationViewModelBase
    Implements INotifyPropertyChanged
#Region "Private Fields"

    Private _App As ECMApplication
    Private _EE As UserMemory
    ''' <summary>
    ''' Until MotorTypeImageSource is first assigned, MotorTypeImage returns this empty BitmapImage,
    ''' which has no source.
    ''' </summary>
    Private _MotorTypeImage As New System.Windows.Media.Imaging.BitmapImage
    Private _MotorTypeLabel As String

#End Region

#Region "Public Properties"

    Public Property App As ECMApplication
        Get
            Return _App
        End Get
        Set(ByVal value As ECMApplication)
            _App = value
            RaisePropertyChanged("App")
        End Set
    End Property


    Public Property EE As UserMemory
        Get
            Return _EE
        End Get
        Set(ByVal value As UserMemory)
            ' Nothing is ignored without raising an event, so the previous value stays and EE
            ' cannot be cleared through this property.
            If value IsNot Nothing Then
                _EE = value
                RaisePropertyChanged("EE")
            End If
        End Set
    End Property

    Public Property MotorTypeLabel As String
        Get
            Return _MotorTypeLabel
        End Get
        Set(value As String)
            _MotorTypeLabel = value
            RaisePropertyChanged("MotorTypeLabel")
        End Set
    End Property

    Public ReadOnly Property MotorTypeImage As System.Windows.Media.Imaging.BitmapImage
        Get
            Return _MotorTypeImage
        End Get
    End Property

    Public WriteOnly Property MotorTypeImageSource As String
        Set(value As String)
            ' The Uri constructor needs an absolute URI and throws on Nothing or a relative path,
            ' before _MotorTypeImage is replaced, so the old image stays.
            Dim imageURI As New Uri(value)
            _MotorTypeImage = New System.Windows.Media.Imaging.BitmapImage
            _MotorTypeImage.BeginInit()
            _MotorTypeImage.UriSource = imageURI
            ' With both decode sizes set, the image is decoded to exactly 100 by 100 pixels,
            ' whatever its aspect ratio.
            _MotorTypeImage.DecodePixelWidth = 100
            _MotorTypeImage.DecodePixelHeight = 100
            _MotorTypeImage.EndInit()
            ' A new BitmapImage instance is created each time, so bindings listen on
            ' MotorTypeImage. This setter has no getter to bind to.
            RaisePropertyChanged("MotorTypeImage")
        End Set
    End Property

#End Region

#Region "INotifyPropertyChanged Implementation"

    Protected Sub RaisePropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region


End Class
