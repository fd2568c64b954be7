Imports ECM_Toolbox_Application.GlobalVariables
Imports ECM_Objects

Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ctlAppPgmFilter
    Inherits UserControl

#Region "Declarations"
    ''' <summary>
    ''' Starts the control in open mode. The collapsing and showing of panels happens only in the
    ''' IsOpenDialog setter, so this default alone does not change the layout.
    ''' </summary>
    Private _isOpenDialog As Boolean = True
    Private _oem As String
    ''' <summary>
    ''' Joins AppName and PgmName in the delete messages, for example "MyApp~Pgm1".
    ''' </summary>
    Private Const DELIMCHAR As String = "~"
    ''' <summary>
    ''' Account string sent to the file-operations proxy on every call. It is also the plain text of
    ''' the second hash in DeleteProgram and UploadFileToDealerToolbox.
    ''' </summary>
    Private Const WS_Acct As String = "Toolbox"
    ''' <summary>
    ''' Its UTF-8 bytes are the salt for the SHA1 hash of WS_Acct. Because both inputs are
    ''' constants, that hash comes out the same on every call.
    ''' </summary>
    Private Const SLT2 As String = "FentaFen"
    ''' <summary>
    ''' Prefix joined to OEM to form the plain text of the MD5 hash sent with each delete and
    ''' upload.
    ''' </summary>
    Private Const OEM_Code As String = "Toolbox"
#End Region

#Region "Constructor"
    Public Sub New()
        Me.InitializeComponent()
        ' The action buttons start disabled. The SelectionChanged handlers enable them once rows
        ' are selected in the matching grid.
        Me.btnOpen.IsEnabled = False
        Me.btnUploadSelected.IsEnabled = False
        Me.btnDelete.IsEnabled = False
    End Sub
#End Region

#Region "Select Changed Events"
    ''' <summary>
    ''' Only the button for the current mode is toggled: Open in open mode, Upload Selected in
    ''' upload mode. Switching modes leaves the other button in its last state.
    ''' </summary>
    Private Sub grdLocal_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdLocal.SelectionChanged
        If grdLocal.dgAppPgm.SelectedItems.Count > 0 Then 'Rows were selected on the grid
            If Me.IsOpenDialog = True Then
                Me.btnOpen.IsEnabled = True
            Else
                Me.btnUploadSelected.IsEnabled = True
            End If
        Else
            If Me.IsOpenDialog = True Then
                Me.btnOpen.IsEnabled = False
            Else
                Me.btnUploadSelected.IsEnabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Delete is enabled whenever at least one server row is selected, whatever the mode.
    ''' </summary>
    Private Sub grdServer_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdServer.SelectionChanged
        If grdServer.dgAppPgm.SelectedItems.Count > 0 Then 'Rows were selected on the grid
            Me.btnDelete.IsEnabled = True
        Else
            Me.btnDelete.IsEnabled = False
        End If
    End Sub
#End Region

#Region "Local Control Events"
    ''' <summary>
    ''' These local-grid handlers turn grid actions into this control's own events. The application
    ''' handlers pass only FileName; the program handlers that follow pass FileName and PgmName.
    ''' </summary>
    Private Sub grdLocal_EditApp(ByVal sender As AppPgmDataItem) Handles grdLocal.EditApplication
        RaiseEvent EditAppEvent(sender.FileName)
    End Sub
    Private Sub grdLocal_CopyApp(ByVal sender As AppPgmDataItem) Handles grdLocal.CopyApplication
        RaiseEvent CopyAppEvent(sender.FileName)
    End Sub
    Private Sub grdLocal_DeleteApp(ByVal sender As AppPgmDataItem) Handles grdLocal.DeleteApplication
        RaiseEvent DeleteAppEvent(sender.FileName)
    End Sub
    Private Sub grdLocal_AddNewMotorProgram(ByVal sender As AppPgmDataItem) Handles grdLocal.AddNewMotorProgram
        RaiseEvent AddNewMotorProgramEvent(sender.FileName)
    End Sub
    Private Sub btnEdit_Click(ByVal sender As AppPgmDataItem) Handles grdLocal.Edit
        RaiseEvent EditEvent(sender.FileName, sender.PgmName)
    End Sub
    Private Sub btnCopy_Click(ByVal sender As AppPgmDataItem) Handles grdLocal.Copy
        RaiseEvent CopyEvent(sender.FileName, sender.PgmName)
    End Sub
    Private Sub btnOpenDelete_Click(ByVal sender As AppPgmDataItem) Handles grdLocal.Delete
        RaiseEvent DeleteEvent(sender.FileName, sender.PgmName)
    End Sub
    Private Sub btnApplyFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApplyFilter.Click
        ' Filtering is left to grdLocal. The text box value is passed through unchanged when Apply
        ' is clicked, and the server grid is not filtered.
        grdLocal.FilterString = txtFilter.Text
    End Sub
    ''' <summary>
    ''' Completed is raised only by the grid the current mode relies on: the local grid in open
    ''' mode, the server grid in upload mode. The hidden grid's completion is ignored.
    ''' </summary>
    Private Sub local_Initialized() Handles grdLocal.Completed
        If Me.IsOpenDialog = True Then
            RaiseEvent Completed()
        End If
    End Sub
#End Region

#Region "Server Control Events"
    Private Sub server_Initialized() Handles grdServer.Completed
        If Me.IsOpenDialog = False Then
            RaiseEvent Completed()
        End If
    End Sub
#End Region

#Region "Open Mode Button Click Events"
    Private Sub btnOpenCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenCancel.Click
        RaiseEvent CloseEvent()
    End Sub
    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        ' GetType Is GetType matches only exact AppPgmDataItem instances, so items of a derived
        ' type are skipped. Only the single SelectedItem is opened, even when several rows are
        ' selected.
        If grdLocal.dgAppPgm.SelectedItem IsNot Nothing AndAlso grdLocal.dgAppPgm.SelectedItem.GetType Is GetType(AppPgmDataItem) Then
            Dim tmp As AppPgmDataItem = CType(grdLocal.dgAppPgm.SelectedItem, AppPgmDataItem)
            RaiseEvent OpenEvent(tmp.FileName, tmp.PgmName)
        End If
    End Sub
    Private Sub grdLocal_Open(ByVal sender As Object, ByVal e As EventArgs) Handles grdLocal.Open
        ' A grid-raised Open, such as from the grid itself, is acted on only in open mode, so it
        ' does nothing when the control is used for uploading.
        If Me.IsOpenDialog = True AndAlso grdLocal.dgAppPgm.SelectedItem IsNot Nothing AndAlso grdLocal.dgAppPgm.SelectedItem.GetType Is GetType(AppPgmDataItem) Then
            Dim tmp As AppPgmDataItem = CType(grdLocal.dgAppPgm.SelectedItem, AppPgmDataItem)
            RaiseEvent OpenEvent(tmp.FileName, tmp.PgmName)
        End If
    End Sub
#End Region

#Region "Upload Mode Button Click Events"
    Private Sub btnUploadSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUploadSelected.Click
        ' Each selected local item is uploaded on its own. A failure is reported in its own
        ' message box and does not stop the loop from trying the remaining items.
        For Each itm As Object In grdLocal.dgAppPgm.SelectedItems
            If itm.GetType Is GetType(AppPgmDataItem) Then
                Dim tmp As AppPgmDataItem = CType(itm, AppPgmDataItem)
                Try
                    ' A False result with no exception leaves the server grid unchanged and shows
                    ' no message.
                    If UploadFileToDealerToolbox(tmp.FileName) Then
                        'successful upload, add to grdServer listing
                        Dim tmpLst As New List(Of AppPgmDataItem)
                        Dim added As Boolean = False
                        ' Rebuilds the server list rather than editing it in place. A server item
                        ' with the same AppName and PgmName is replaced at its current position;
                        ' otherwise the uploaded item is appended. Example: server [A/1, B/2] plus
                        ' upload B/2 gives [A/1, B/2 (new)], while upload C/3 gives [A/1, B/2,
                        ' C/3].
                        For Each srv As AppPgmDataItem In grdServer.dgAppPgm.ItemsSource
                            If srv.AppName = tmp.AppName AndAlso srv.PgmName = tmp.PgmName Then
                                'replace item
                                tmpLst.Add(tmp)
                                added = True
                            Else
                                tmpLst.Add(srv)
                            End If
                        Next
                        If added = False Then
                            tmpLst.Add(tmp)
                        End If
                        grdServer.SetItemsSource(tmpLst)

                        MessageBox.Show("File " & tmp.FileName & " uploaded successfully.")
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error uploading " & tmp.FileName & "." & vbCr & "Exception message: " & ex.Message)
                End Try
            End If

        Next
    End Sub
    Private Sub btnUploadAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUploadAll.Click
        ' Unlike the selected-items upload, errors are collected into one text and shown once at
        ' the end. Each failed file adds a line such as "file: Upload Failed".
        Dim isSuccessful As Boolean = True
        Dim myExceptionMsg As String = ""
        ' Iterates over the whole local ItemsSource, not the filtered or selected rows.
        For Each itm As Object In grdLocal.dgAppPgm.ItemsSource
            If itm.GetType Is GetType(AppPgmDataItem) Then
                Dim tmp As AppPgmDataItem = CType(itm, AppPgmDataItem)
                Try
                    If UploadFileToDealerToolbox(tmp.FileName) Then
                        'successful upload, add to grdServer listing
                        Dim tmpLst As New List(Of AppPgmDataItem)
                        Dim added As Boolean = False
                        For Each srv As AppPgmDataItem In grdServer.dgAppPgm.ItemsSource
                            If srv.AppName = tmp.AppName AndAlso srv.PgmName = tmp.PgmName Then
                                'replace item
                                tmpLst.Add(tmp)
                                added = True
                            Else
                                tmpLst.Add(srv)
                            End If
                        Next
                        If added = False Then
                            tmpLst.Add(tmp)
                        End If
                        grdServer.SetItemsSource(tmpLst)
                    Else
                        myExceptionMsg &= vbCr & tmp.FileName & ": Upload Failed"
                        isSuccessful = False
                    End If
                Catch ex As Exception
                    myExceptionMsg &= vbCr & tmp.FileName & ": "
                    ' The exception text is lowercased before matching, so "Unauthorized User" or
                    ' "UNAUTHORIZED USER" both produce the Unauthorized User line. Any other
                    ' exception is reported only as "Web Service Error", and its message is
                    ' dropped.
                    If ex.Message.ToLower.Contains("unauthorized user") Then
                        myExceptionMsg &= "Unauthorized User"
                    Else
                        myExceptionMsg &= "Web Service Error"
                    End If
                    isSuccessful = False
                End Try
            End If

        Next
        If isSuccessful Then
            MessageBox.Show("All files uploaded successfully.")
        Else
            myExceptionMsg &= vbCr
            ' The collected per-file lines travel as the Message of a new Exception, so the
            ' library's details view can show them.
            ExceptionMessageBoxLibrary.ExceptionMessageBox(Of ExceptionMessageBoxLibrary.ExceptionMessageBoxView).Show("There were problems uploading some or all of the files. Please see details for more information.", New Exception(myExceptionMsg))
        End If
    End Sub
    Private Sub btnUploadCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUploadCancel.Click
        RaiseEvent CloseEvent()
    End Sub
#End Region

#Region "Delete Button Click Events"
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        If MessageBox.Show("Are you sure you want to delete the selected file(s) from the server?", "Warning", MessageBoxButton.YesNo, MessageBoxImage.Exclamation) = Windows.MessageBoxResult.Yes Then
            'yes, delete files
            Dim selItems(grdServer.dgAppPgm.SelectedItems.Count - 1) As Object
            grdServer.dgAppPgm.SelectedItems.CopyTo(selItems, 0)
            For Each itm As Object In selItems
                If itm.GetType Is GetType(AppPgmDataItem) Then
                    Dim tmp As AppPgmDataItem = CType(itm, AppPgmDataItem)
                    Try
                        'if successful, remove from datagrid
                        If DeleteProgram(tmp.AppName, tmp.PgmName) Then
                            Dim newLst As New List(Of AppPgmDataItem)
                            ' Keeps every server item unless both AppName and PgmName match the
                            ' deleted item.
                            For Each app As AppPgmDataItem In grdServer.dgAppPgm.ItemsSource
                                If app.AppName <> tmp.AppName OrElse app.PgmName <> tmp.PgmName Then
                                    'retain this object
                                    newLst.Add(app)
                                End If
                            Next
                            grdServer.SetItemsSource(newLst)

                            MessageBox.Show("File " & tmp.AppName & DELIMCHAR & tmp.PgmName & " deleted successfully.")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error deleting file " & tmp.AppName & DELIMCHAR & tmp.PgmName & ". Exception message: " & ex.Message)
                    End Try
                End If
            Next
        End If
    End Sub
#End Region

#Region "Misc Events"
    Private Sub chkEnableLocalImage_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableLocalImage.Checked, chkEnableLocalImage.Unchecked
        ' The Nothing checks let the handler run while the grids are not yet assigned. The server
        ' grid follows the check box only in upload mode, when it is visible.
        If grdLocal IsNot Nothing Then grdLocal.EnableImage(chkEnableLocalImage.IsChecked)
        If grdServer IsNot Nothing AndAlso IsOpenDialog = False Then grdServer.EnableImage(chkEnableLocalImage.IsChecked)
    End Sub
    Private Sub chkEnableLocalDetails_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableLocalDetails.Checked, chkEnableLocalDetails.Unchecked
        If grdLocal IsNot Nothing Then grdLocal.EnableDetails(chkEnableLocalDetails.IsChecked)
        If grdServer IsNot Nothing AndAlso IsOpenDialog = False Then grdServer.EnableDetails(chkEnableLocalDetails.IsChecked)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Stored only on the local grid; the server grid is not given legacy extensions.
    ''' </summary>
    Public Property LegacyExtensions() As Specialized.StringCollection
        Get
            Return grdLocal.LegacyExtensions
        End Get
        Set(ByVal value As Specialized.StringCollection)
            grdLocal.LegacyExtensions = value
        End Set
    End Property
    ''' <summary>
    ''' Held here rather than on a grid. It feeds the MD5 hash and the OEM argument in DeleteProgram
    ''' and UploadFileToDealerToolbox, so it must be set before any delete or upload.
    ''' </summary>
    Public Property OEM() As String
        Get
            Return _oem
        End Get
        Set(ByVal value As String)
            _oem = value
        End Set
    End Property
    ''' <summary>
    ''' The getter reads the local grid; the setter writes both grids so they stay in step.
    ''' </summary>
    Public Property OEMCode() As String
        Get
            Return grdLocal.OEMCode
        End Get
        Set(ByVal value As String)
            grdLocal.OEMCode = value
            grdServer.OEMCode = value
        End Set
    End Property
    Public Property ImagePath() As String
        Get
            Return grdLocal.ImagePath
        End Get
        Set(ByVal value As String)
            grdLocal.ImagePath = value
            grdServer.ImagePath = value
        End Set
    End Property
    Public Property FilePath() As String
        Get
            Return grdLocal.FilePath
        End Get
        Set(ByVal value As String)
            grdLocal.FilePath = value
            grdServer.FilePath = value
        End Set
    End Property
    ''' <summary>
    ''' Shares grdLocal.FilePath with FilePath. Setting it leaves grdServer's path unchanged, and
    ''' reading it returns the same value as FilePath.
    ''' </summary>
    Public Property UploadFilePath() As String
        Get
            Return grdLocal.FilePath
        End Get
        Set(ByVal value As String)
            grdLocal.FilePath = value
        End Set
    End Property
    Public Property MPTs() As MotorProductTypes
        Get
            Return grdLocal.MPTs
        End Get
        Set(ByVal value As MotorProductTypes)
            grdLocal.MPTs = value
            ' The server grid gets the value only if upload mode is already set. Set IsOpenDialog
            ' before MPTs, or the server grid misses it.
            If Me.IsOpenDialog = False Then grdServer.MPTs = value
        End Set
    End Property
    Public Property UploadToProduction() As Boolean
        Get
            Return grdServer.UploadToProduction
        End Get
        Set(ByVal value As Boolean)
            ' Also read by DeleteProgram and UploadFileToDealerToolbox and copied onto each new
            ' proxy.
            grdServer.UploadToProduction = value
        End Set
    End Property
    Public Property IsOpenDialog() As Boolean
        Get
            Return _isOpenDialog
        End Get
        Set(ByVal value As Boolean)
            _isOpenDialog = value
            ' grdLocal.Use2P3 is always set to the opposite of the open-mode flag.
            grdLocal.Use2P3 = Not (value)
            ' Open mode hides the server label, grid, upload panel and Delete button, and sets the
            ' three server rows to zero height. Upload mode makes those elements visible again and
            ' hides the open panel.
            If value = True Then
                Me.lblServer.Visibility = Windows.Visibility.Collapsed
                Me.grdServer.Visibility = Windows.Visibility.Collapsed
                Me.grdUpload.Visibility = Windows.Visibility.Collapsed
                Me.btnDelete.Visibility = Windows.Visibility.Collapsed
                Me.serverRow1.Height = New GridLength(0)
                Me.serverRow2.Height = New GridLength(0)
                Me.serverRow3.Height = New GridLength(0)
                Me.grdOpen.Visibility = Windows.Visibility.Visible
            Else
                Me.lblServer.Visibility = Windows.Visibility.Visible
                Me.grdServer.Visibility = Windows.Visibility.Visible
                Me.grdUpload.Visibility = Windows.Visibility.Visible
                Me.btnDelete.Visibility = Windows.Visibility.Visible
                Me.grdOpen.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property
    Public ReadOnly Property GetHeight() As Double
        Get
            ' Always returns 0, whatever the layout.
            Return 0
        End Get
    End Property
#End Region

#Region "Methods"
    Public Function FindApp(ByVal appName As String) As ECM_Objects.ECM_Application
        ' Linear search of the local items; the first item whose AppName equals appName wins. A
        ' new ECM_Application is loaded from that item's FileName on each call. Returns Nothing
        ' when no item matches.
        For Each app As AppPgmDataItem In grdLocal.dgAppPgm.ItemsSource
            If app.AppName = appName Then
                Dim ecmApp As New ECM_Objects.ECM_Application("")
                ecmApp.Load(app.FileName, "")
                Return ecmApp
            End If
        Next
        Return Nothing
    End Function
    Public Sub ReloadLocalApps()
        grdLocal.Reload()
    End Sub
    Public Sub ReloadServerApps()
        grdServer.Reload()
    End Sub
    ''' <summary>
    ''' Both grids are told to stop, whatever the mode.
    ''' </summary>
    Public Sub StopThreads()
        Me.grdLocal.StopThreads()
        Me.grdServer.StopThreads()
    End Sub
#End Region

#Region "Shared Method"
    ''' <summary>
    ''' Produces Base64 of hash(UTF-8 plainText followed by salt), with the salt bytes appended
    ''' after the hash bytes. Example: SHA1 yields 20 bytes; with a 4-byte salt the output is 24
    ''' bytes, which is 32 Base64 characters.
    ''' </summary>
    Public Shared Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal saltBytes() As Byte) As String
        ' A Nothing salt is rejected with a general Exception. An empty salt array is accepted,
        ' and the result is then just the Base64 of the hash.
        If saltBytes Is Nothing Then
            Throw New Exception("Hash calculation error.")
        End If

        ' Convert plain text into a byte array.     
        Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold plain text and salt.      
        Dim plainTextWithSaltBytes As Byte() =
            New Byte(plainTextBytes.Length + saltBytes.Length - 1) {}

        ' Copy plain text bytes into resulting array.              
        Dim I As Integer
        For I = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(I) = plainTextBytes(I)
        Next

        ' Append salt bytes to the resulting array.
        For I = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainTextBytes.Length + I) = saltBytes(I)
        Next

        ' Because we support multiple hashing algorithms, we must define     
        ' hash object as a common (abstract) base class. We will specify the 
        ' actual hashing algorithm class later during object creation.      
        Dim hash As HashAlgorithm

        ' Initialize appropriate hashing algorithm class.      
        If hashAlgorithm Is Nothing Then hashAlgorithm = ""
        ' The algorithm name is matched case-insensitively, so "sha256" selects SHA256. Nothing,
        ' an empty string or any unrecognised name falls through to MD5 (16 hash bytes).
        Select Case hashAlgorithm.ToUpper
            Case "SHA1"
                hash = New SHA1Managed()
            Case "SHA256"
                hash = New SHA256Managed()
            Case "SHA384"
                hash = New SHA384Managed()
            Case "SHA512"
                hash = New SHA512Managed()
            Case Else
                hash = New MD5CryptoServiceProvider
        End Select

        Dim hashBytes As Byte() = hash.ComputeHash(plainTextWithSaltBytes)
        ' The result buffer is the hash length plus the salt length, so the same salt can be read
        ' back from the tail.
        Dim hashWithSaltBytes As Byte() = _
          New Byte(hashBytes.Length + saltBytes.Length - 1) {}

        ' Copy hash bytes into resulting array.              
        For I = 0 To hashBytes.Length - 1
            hashWithSaltBytes(I) = hashBytes(I)
        Next

        ' Append salt bytes to the result.        
        For I = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + I) = saltBytes(I)
        Next

        ' Convert result into a base64-encoded string.      
        Dim hashValue As String = _
            Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.      
        Return hashValue
    End Function
    Private Function DeleteProgram(ByVal AppName As String, ByVal PgmName As String) As Boolean
        Dim objFO As New ECM_Proxy.FileOperationsProxy
        ' A new proxy is created for each call and takes the current production flag. No proxy
        ' state carries over between deletes.
        objFO.UploadToProduction = Me.UploadToProduction

        Dim localTmpT As String = String.Empty
        Dim machGUIDTmpT As String = String.Empty
        Dim sucForwarding As Boolean = False

        ' Unlike the upload path, OEM is hashed here as given, without upper-casing, both in the
        ' plain text and in the salt.
        localTmpT = ctlAppPgmFilter.ComputeHash(OEM_Code & OEM, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM))
        machGUIDTmpT = ctlAppPgmFilter.ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(SLT2))

        Try
            'call it
            objFO.DeleteProgram(WS_Acct, localTmpT, machGUIDTmpT, OEM, AppName, PgmName)
            'give existing behavior
            sucForwarding = True

        Catch Exp As Exception
            ' Throw with no operand rethrows the original exception with its stack trace.
            ' btnDelete_Click's Catch therefore reports the proxy's own message.
            Throw

        End Try

        ' Reached only when the proxy call did not throw, so the function returns True or raises
        ' an exception.
        Return sucForwarding
    End Function
    Private Function UploadFileToDealerToolbox(ByVal FilePath As String) As Boolean
        Dim objFO As New ECM_Proxy.FileOperationsProxy
        objFO.UploadToProduction = Me.UploadToProduction

        Dim sucForwarding As Boolean = False
        Dim appModel As New ECM_Application("")
        Dim AppInfoBuffer As ECM_Objects.ECM_Application_Info
        Dim objCompiler As New ECM_Objects.ECM_ModelFileCompiler
        Dim localTmp As String = String.Empty
        Dim machGUIDTmp As String = String.Empty
        Dim fileName As String = System.IO.Path.GetFileName(FilePath)
        Dim dir As String = System.IO.Path.GetDirectoryName(FilePath)
        ' Takes the text after the last dot as the extension. Example:
        ' "C:\Apps\Pump.ECM_Application" gives "ECM_Application". A path with no dot gives the
        ' whole path and is handled as a program.
        Dim ExtensionName As String = FilePath.Substring(FilePath.LastIndexOf(".") + 1)
        ' Application files are compiled into an ECM_Application and sent as a model. Every other
        ' extension is treated as a program file and sent as text.
        If ExtensionName = "ECM_Application" OrElse ExtensionName = "X13_Application" Then
            'app
            AppInfoBuffer = objCompiler.LoadApplicationInfo(dir, fileName, "")
            appModel = objCompiler.LoadApplication(AppInfoBuffer, "")

            ' OEM is upper-cased in both the plain text and the salt. A Nothing OEM makes ToUpper
            ' throw before any proxy call.
            localTmp = ctlAppPgmFilter.ComputeHash(OEM_Code & OEM.ToUpper, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM.ToUpper))
            machGUIDTmp = ctlAppPgmFilter.ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(SLT2))

            ' For applications the customer argument comes from the loaded application info,
            ' upper-cased, not from the OEM property.
            sucForwarding = objFO.LoadFile(WS_Acct, localTmp, machGUIDTmp, AppInfoBuffer.Customer.ToUpper, appModel)
        Else
            'program
            Dim PgmDataTmp As String = FilePath
            ' The program file's contents, as returned by File2Line, become the data string sent
            ' to the proxy.
            Dim PgmData As String = ECM_Objects.FileUtility.File2Line(PgmDataTmp, "")

            localTmp = ctlAppPgmFilter.ComputeHash(OEM_Code & OEM.ToUpper, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM.ToUpper))
            machGUIDTmp = ctlAppPgmFilter.ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(SLT2))

            ' The name sent is the text after the last backslash, for example "Pgm1.txt" from
            ' "C:\Pgms\Pgm1.txt". The proxy's Boolean result is returned as the upload outcome.
            sucForwarding = objFO.LoadFile(WS_Acct, localTmp, machGUIDTmp, OEM.ToUpper, FilePath.Substring(FilePath.LastIndexOf("\") + 1), PgmData)
        End If
        Return sucForwarding
    End Function
#End Region

#Region "Events"
    Public Event CloseEvent() 'only OPEN event will fire
    Public Event OpenEvent(ByVal path As String, ByVal modelName As String) 'only OPEN event will fire
    Public Event Completed() 'OPEN/UPLOAD mode
    Public Event EditEvent(ByVal path As String, ByVal modelName As String) 'UPLOAD mode EDIT EVENT
    Public Event CopyEvent(ByVal path As String, ByVal modelName As String) 'UPLOAD mode COPY EVENT
    Public Event DeleteEvent(ByVal path As String, ByVal modelName As String) 'UPLOAD mode DELETE EVENT
    Public Event EditAppEvent(ByVal path As String) 'UPLOAD mode EDIT APPLICATION EVENT
    Public Event CopyAppEvent(ByVal path As String) 'UPLOAD mode COPY APPLICATION EVENT
    Public Event DeleteAppEvent(ByVal path As String) 'UPLOAD mode DELETE APPLICATION EVENT
    Public Event AddNewMotorProgramEvent(ByVal path As String) 'UPLOAD mode ADD NEW MOTOR PROGRAM EVENT
#End Region

End Class
