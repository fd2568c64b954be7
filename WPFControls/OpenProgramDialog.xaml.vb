' Runs a modal dialog built around the pgmBrowser control, where the user picks a program to open.
' Every property forwards to or from that browser, so the dialog itself keeps no state. The caller
' sets App and MotorTypesAll, and may call SetValidMotorTypes, before showing the dialog. After it
' closes, the caller reads the Selected values. Open and a program double-click end the dialog
' with DialogResult True, and Close ends it with False.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input

Imports ECM_Objects
Imports ECM_Toolbox_Application

'-----------------------------------------------------------------------------------------
'Header:  OpenProgramDialog.xaml.vb
'Comment: This class is the backend to create a dialog that lets the user select a
'         program to open.
'-----------------------------------------------------------------------------------------
Public Class OpenProgramDialog
    '-----------------------------------------------------------------------------------------
    'Interface
    '-----------------------------------------------------------------------------------------
    Public Property App() As ECMApplication
        Get
            ' No copy is held here; reads and writes go straight to the browser.
            Return pgmBrowser.App
        End Get
        Set(ByVal value As ECMApplication)
            pgmBrowser.App = value
        End Set
    End Property

    Public Property MotorTypesAll() As MotorProductTypes
        Get
            Return pgmBrowser.MotorTypesAll
        End Get
        Set(ByVal value As MotorProductTypes)
            pgmBrowser.MotorTypesAll = value
        End Set
    End Property
    Public ReadOnly Property SelectedPgmInfo() As ECM_Model_Info
        Get
            Return pgmBrowser.SelectedPgmInfo
        End Get
    End Property
    Public ReadOnly Property SelectedAppInfo() As ECM_Application_Info
        Get
            Return pgmBrowser.SelectedAppInfo
        End Get
    End Property
    Public ReadOnly Property SelectedApp() As ECM_Application
        Get
            Return pgmBrowser.SelectedApp
        End Get
    End Property
    Public ReadOnly Property SelectedPgm() As ECM_Model
        Get
            Return pgmBrowser.SelectedPgm
        End Get
    End Property
    ''' <summary>
    ''' The list is handed to the browser unchanged, and the dialog keeps no reference to it.
    ''' </summary>
    Sub SetValidMotorTypes(ByVal validTypes As List(Of ECM_Objects.UserMemory.ProductTypes))
        pgmBrowser.SetValidMotorTypes(validTypes)
    End Sub


    '-----------------------------------------------------------------------------------------
    'Commands - Close
    '-----------------------------------------------------------------------------------------
    Private Sub OnCloseCommand(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        ' WPF accepts DialogResult only on a window shown with ShowDialog. False tells the caller
        ' to ignore the Selected values.
        DialogResult = False
        Close()
    End Sub
    Private Sub CanExecuteClose(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
        ' Close stays available whatever the browser's selection.
        e.CanExecute = True
    End Sub

    '-----------------------------------------------------------------------------------------
    'Commands - Open
    '-----------------------------------------------------------------------------------------
    Private Sub OnOpenCommand(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        DialogResult = True
        Close()
    End Sub
    Private Sub CanExecuteOpen(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
        ' Open is enabled only once the browser reports a selected program info, so it cannot be
        ' confirmed with nothing chosen.
        If pgmBrowser.SelectedPgmInfo Is Nothing Then
            e.CanExecute = False
            Return
        End If
        e.CanExecute = True
    End Sub

    ''' <summary>
    ''' A double-click accepts the dialog the same way Open does, but it goes through no CanExecute
    ''' check on the selection.
    ''' </summary>
    Private Sub OnProgramDoubleClick() Handles pgmBrowser.ProgramDoubleClick
        DialogResult = True
        Close()
    End Sub
End Class
