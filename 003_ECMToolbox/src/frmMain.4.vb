Option Strict On
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Events"

#Region "Menus"

#Region "File Menu"

#Region "Application Creation"

#Region "Create"

#End Region


#Region "Program"


#End Region


#End Region

#Region "Import"

#End Region

#Region "Print"

#End Region

#Region "Properties"


#End Region

#End Region

#Region "View Menu"


#End Region

#Region "Insert Menu"

#End Region

#Region "Format Menu"

#End Region

#Region "Tools Menu"

#Region "Control"

#End Region

#Region "News"

#End Region

#Region "Example Machine"

#End Region

#Region "Software"

#End Region

#Region "Utilities"

#End Region

#End Region

#Region "Window Menu"


#Region "Splitter"

#End Region

#End Region

#Region "About Menu"

#End Region

#End Region

#Region "IDL"

#End Region

#Region "Tool Bars"

#Region "Main Tool Bar"

#Region "Listbar"

#End Region

#End Region

#Region "Sub Menu Toolbar"

#End Region

#End Region

#Region "Device Responses"

#End Region

#Region "Toolbar Update"

#End Region

#End Region

#Region "Methods"

#End Region

#Region "Implemented Interfaces"


#End Region

#Region "Event Consumption"


#End Region

#Region "Window Procedure"

#End Region

End Class
