' A WPF user control that shows one motor product type as a tile with a name label, a background
' image and a glow that marks selection. Each property wrapper stores its value in a registered
' dependency property and, in the same setter, pushes it into the named visual elements. Visuals
' therefore update only through these wrappers, not when bindings or styles set the dependency
' property directly. MotorProductType is stored with no visual effect.
Imports ECM_Objects
Imports System.Windows
Imports System.Windows.Media.Animation

Public Class ctlMotorProductType

    Public Shared ReadOnly MotorProductTypeProperty As DependencyProperty = DependencyProperty.Register("MotorProductType", GetType(ECM_Objects.MotorProductType), GetType(ctlMotorProductType), New FrameworkPropertyMetadata(Nothing))

    Public Shared ReadOnly MotorProductNameProperty As DependencyProperty = DependencyProperty.Register("MotorProductName", GetType(String), GetType(ctlMotorProductType), New FrameworkPropertyMetadata(""))
    Public Shared ReadOnly ImagePathProperty As DependencyProperty = DependencyProperty.Register("ImagePath", GetType(String), GetType(ctlMotorProductType), New FrameworkPropertyMetadata(""))
    Public Shared ReadOnly IsSelectedProperty As DependencyProperty = DependencyProperty.Register("IsSelected", GetType(Boolean), GetType(ctlMotorProductType), New FrameworkPropertyMetadata(False))

    Public Property IsSelected As Boolean
        Get
            Return GetValue(IsSelectedProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsSelectedProperty, value)
            ' The glow is fully opaque when selected and hidden otherwise.
            glow.Opacity = If(value = True, 1, 0)
        End Set
    End Property
    Public Property MotorProductType As ECM_Objects.MotorProductType
        Get
            Return GetValue(MotorProductTypeProperty)
        End Get
        Set(value As ECM_Objects.MotorProductType)
            SetValue(MotorProductTypeProperty, value)
        End Set
    End Property
    Public Property MotorProductName As String
        Get
            Return GetValue(MotorProductNameProperty)
        End Get
        Set(value As String)
            SetValue(MotorProductNameProperty, value)
            txtMotorType.Text = value
            ' Names longer than 10 characters get a smaller font: an 11-character name gets 22,
            ' while a 10-character name or Nothing gets 26.
            If value IsNot Nothing AndAlso value.Length > 10 Then
                txtMotorType.FontSize = 22
            Else
                txtMotorType.FontSize = 26
            End If
        End Set
    End Property
    Public Property ImagePath As String
        Get
            Return GetValue(ImagePathProperty)
        End Get
        Set(value As String)
            ' Any failure, such as a null or relative path that Uri cannot parse, is swallowed
            ' after SetValue has already stored the new path, leaving the old image shown.
            Try
                SetValue(ImagePathProperty, value)
                Dim myImageBrush As New Windows.Media.ImageBrush
                Dim myUri As New Uri(value)
                Dim myBitmapImage As New Windows.Media.Imaging.BitmapImage
                ' UriSource and the decode sizes must be set between BeginInit and EndInit.
                myBitmapImage.BeginInit()
                myBitmapImage.UriSource = myUri
                ' Setting both decode dimensions produces a 100 by 100 bitmap regardless of the
                ' source's aspect ratio.
                myBitmapImage.DecodePixelWidth = 100
                myBitmapImage.DecodePixelHeight = 100
                myBitmapImage.EndInit()
                myImageBrush.ImageSource = myBitmapImage
                imgMotorType.Background = myImageBrush
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
