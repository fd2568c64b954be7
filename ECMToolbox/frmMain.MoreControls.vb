' Declares two event-bound fields on the main form: a private C1Report report object and a public
' menu item, both WithEvents so Handles clauses can attach handlers to them.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ECM_Toolbox.ECMXML
Imports FentaFen.Mc2.ControlsLibrary.UIObjects
Imports Motors.LicenseManager
Imports System.Xml.XPath
Imports FentaFen.Mc2.Automap.Automap_Global
Imports System.IO.Ports
Imports System.Diagnostics.Eventing
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Net.Sockets
Imports Microsoft.VisualBasic
Imports System.Deployment.Application
Imports ECM_Toolbox.ECM_Global
Imports ECM_Toolbox.ECM_Global.tool
Imports ECM_Toolbox.frmMain
Imports ECM_Toolbox.ECM_Global.app
Imports System.Drawing.Printing
Imports System.Management
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon
Imports C1.C1Report
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Permissions
Imports System.Windows.Controls
Imports System.Windows.Forms.CheckBox
Imports System.Windows.Forms.ListBox

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until assigned; as a WithEvents field, assigning a new report moves any
    ''' Handles C1Report1 handlers to that instance.
    ''' </summary>
    Private WithEvents C1Report1 As C1.C1Report.C1Report
    ''' <summary>
    ''' Public, unlike the report, so code outside the form can reach or replace this menu item.
    ''' </summary>
    Public WithEvents mnuFileOpenMacros As System.Windows.Forms.MenuItem

End Class
