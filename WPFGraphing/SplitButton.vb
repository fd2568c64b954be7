Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup

''' <summary>
''' Button whose MenuItems (the XAML children) drop down under it on a click; in Button mode it is a plain button.
''' </summary>
<ContentProperty("Items")>
Public Class SplitButton
    Inherits Button

    Private ReadOnly menu As New ContextMenu

    Public Property Mode As SplitButtonMode = SplitButtonMode.Split

    Public ReadOnly Property Items As ItemCollection
        Get
            Return menu.Items
        End Get
    End Property

    Protected Overrides Sub OnClick()
        If Mode = SplitButtonMode.Button OrElse Items.Count = 0 Then
            MyBase.OnClick()
        Else
            menu.PlacementTarget = Me
            menu.Placement = PlacementMode.Bottom
            menu.IsOpen = True
        End If
    End Sub

End Class
