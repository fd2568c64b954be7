Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Namespace Global.FentaFen.Reports

    ''' <summary>
    ''' Property grid editor for a drawable's ContentType: a drop-down list of the content types
    ''' (the values of the property's enum); picking one sets the property.
    ''' </summary>
    Public MustInherit Class ContentTypeComboBox
        Inherits UITypeEditor

        ''' <summary>
        ''' Drop-down style makes the property grid show an arrow button, and clicking it calls
        ''' EditValue.
        ''' </summary>
        Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        ''' <summary>
        ''' The edited property's type must be an enum, since its values fill the list.
        ''' DropDownControl returns only once the drop-down closes, and a click on any item closes
        ''' it.
        ''' </summary>
        Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
            Dim service As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            Dim list As New System.Windows.Forms.ListBox With {.BorderStyle = System.Windows.Forms.BorderStyle.None}
            For Each v As Object In [Enum].GetValues(context.PropertyDescriptor.PropertyType)
                list.Items.Add(v)
            Next
            ' The current value is preselected, so closing the drop-down without a click returns
            ' it unchanged.
            list.SelectedItem = value
            AddHandler list.Click, Sub() service.CloseDropDown()
            service.DropDownControl(list)
            ' When nothing is selected, the incoming value is returned instead of Nothing.
            Return If(list.SelectedItem, value)
        End Function
    End Class

    ''' <summary>
    ''' All three subclasses add nothing. Each lists the values of whatever enum type its property
    ''' has.
    ''' </summary>
    Public Class BarcodeContentTypeComboBox
        Inherits ContentTypeComboBox
    End Class

    Public Class ImageContentTypeComboBox
        Inherits ContentTypeComboBox
    End Class

    Public Class TextContentTypeComboBox
        Inherits ContentTypeComboBox
    End Class

End Namespace
