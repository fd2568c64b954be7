' A design-time designer that removes IsCollapsed, BorderStyle and Size from the property list
' that the designer exposes.
Imports System.Windows.Forms.Design

Namespace ZALVOLOR.Controls
Public Class CollapsibleSplitterDesigner : Inherits ControlDesigner

    Protected Overrides Sub PreFilterProperties(ByVal properties As System.Collections.IDictionary)
        properties.Remove("IsCollapsed") : properties.Remove("BorderStyle") : properties.Remove("Size")
    End Sub

End Class
End Namespace
