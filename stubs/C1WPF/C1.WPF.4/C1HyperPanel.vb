' Stand-in for ComponentOne C1HyperPanel (C1.WPF): a panel of child elements shown between
' MinElementScale and full size. Here it lays its children out as a WrapPanel does.

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.componentone.com/winfx/2006/xaml", "C1.WPF")>

Public Class C1HyperPanel
    Inherits WrapPanel

    Public Property MinElementScale As Double = 1
End Class
