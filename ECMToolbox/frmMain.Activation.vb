Imports System.Object
Imports System.ComponentModel
Imports System.Management
Imports ECM_ComPort_IO_Lib
Imports ECM_Toolbox_Application.FileOperations
Imports Motors.LicenseManager
Imports System.Text
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This holds WMI disk data for CalcLicenseNumber_Old.
    ''' </summary>
    Public Class DriveInfo
        Public Property [Model]() As String
            Get
                Return m_Model
            End Get
            Set(value As String)
                m_Model = Value
            End Set
        End Property
        Private m_Model As String

        Public Property Type() As String
            Get
                Return m_Type
            End Get
            Set(value As String)
                m_Type = Value
            End Set
        End Property
        Private m_Type As String

        Public Property SerialNumber() As String
            Get
                Return m_SerialNumber
            End Get
            Set(value As String)
                m_SerialNumber = Value
            End Set
        End Property
        Private m_SerialNumber As String
    End Class

#Region " MDI Window Placement & Icon Arrange Functions "
    ''' <summary>
    ''' Calculates a location for an incoming child MDI window, so that
    ''' it is located a bit down and to the right of the previous (active)
    ''' child MDI window.
    ''' </summary>
    ''' <returns>Returns the recommended new location, based on the last (active) MDI child window.</returns>
    ''' <remarks>Made a bit more intelligent so that it is aware of minimized children.  Added
    ''' an array/collection list of all MDI children that are currently not minimized.  If the
    ''' active child is not minimized, then place the next child directly diagonal to the active
    ''' child. Otherwise place every child diagonal to the left-most child.
    ''' </remarks>
    Private Function GetNewChildLocation() As Point
        ' Any exception places the new child at the origin.
        Try
            ' The margin is half the difference between the outer and client heights. With a
            ' Height of 600 and a client height of 540, the offset is 30 pixels.
            Dim nMargin As Long = Math.Round((Me.Height - Me.ClientSize.Height) / 2, 0)
            ' iMargin will be the width of the "normal" MDI parent form border, minus the height of the Text & Menu Bar section
            ' of the title bar. We will use this as our default margin.

            If Me.MdiChildren.Length = 0 Then
                ' No children yet -- stick new child in upper-left corner
                Return New Point(0, 0)
            Else
                ' At least 1 child already
                Dim aryVisibleChildren As New ArrayList   ' Array list to track all visible (i.e., not minimized) children

                ' Only frmEditor and frmAirflowCalc children count. Minimized children and
                ' other window types, including frmWPFEditor, are ignored.
                For Each c As Form In Me.MdiChildren
                    ' Check each existing MDI child to see if it is open and visible
                    If (c.GetType Is GetType(frmEditor) Or c.GetType Is GetType(frmAirflowCalc)) And c.WindowState <> FormWindowState.Minimized Then
                        aryVisibleChildren.Add(c)
                    End If
                Next

                ' A lone visible child or no active child both fall through to the cases below
                ' or return the origin.
                If aryVisibleChildren.Count = 0 Or ActiveMdiChild Is Nothing Then
                    ' If there's no visible children, or if there is no active child, then simply set new child at (0, 0)
                    Return New Point(0, 0)
                ElseIf aryVisibleChildren.Count = 1 Then
                    ' If only one visible child, put the new child directly diagonal from that child.
                    Return New Point(CType(aryVisibleChildren(0), Form).Location.X + nMargin, CType(aryVisibleChildren(0), Form).Location.Y + nMargin)
                ElseIf Not ActiveMdiChild Is Nothing AndAlso _
                        (ActiveMdiChild.GetType Is GetType(frmEditor) Or ActiveMdiChild.GetType Is GetType(frmAirflowCalc)) AndAlso _
                        ActiveMdiChild.WindowState <> FormWindowState.Minimized Then
                    ' If active child, is not minimized, then place the new child directly diagonal from the active child.
                    Return New Point(ActiveMdiChild.Location.X + nMargin, ActiveMdiChild.Location.Y + nMargin)
                Else
                    ' Active child, if any, is minimized, so place new child diagonal to the left-most child.

                    ' Find left-most child
                    Dim frmLeftMost As Form = aryVisibleChildren(0)
                    For Each f As Form In aryVisibleChildren
                        ' The strict comparison keeps the earliest visible child when two
                        ' share the same X.
                        If f.Location.X < frmLeftMost.Location.X Then frmLeftMost = f
                    Next

                    Return New Point(frmLeftMost.Location.X + nMargin, frmLeftMost.Location.Y + nMargin)
                End If
            End If

        Catch ex As Exception
            ' If an error occurs, simply set new child at (0, 0)
            Return New Point(0, 0)
        End Try
    End Function

    Private Sub mnuWindowCascade_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowCascade.Click
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
    End Sub

    Private Sub mnuWindowTileHorizontal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowTileHorizontal.Click
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuWindowTileVertical_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowTileVertical.Click
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
    End Sub
#End Region

    ''' <summary>
    ''' The array's upper bound is 256, so it holds 257 bytes, and the reply read takes at most
    ''' 256.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim data() As Byte = New Byte(256) {}

        ' The connection and passthrough mode are opened only if not already active, but the
        ' port is disconnected at the end in every case.
        If Not (App.ComPort.Connected) Then
            App.ComPort.ConnectToPI(True, False)
        End If

        If Not (App.ComPort.PassthroughModeActive) Then
            App.ComPort.EnterPIPassthroughMode(True, True)
        End If

        App.ComPort.SendV2Command(Protocol_V2.t_device_codes.SCT, 0, Protocol_V2.t_commands.CMD_GET_HARDWARE_INFO, data, 0, True, Nothing)
        App.ComPort.GetReply(data, 256, 0)
        App.ComPort.Disconnect(False)
    End Sub

    Private Function VerifyHWLicense() As Boolean
        Try
            ' Calculate activation key
            Dim strCalculatedActivationKey As String = CalcActivationKey()

            ' This returns an empty string when no key file exists or reading fails, so the
            ' user is treated as unlicensed.
            Dim strUsersKey As String = GetUsersActivationKey()
            'Compare calculated key to user's key
            If strUsersKey = strCalculatedActivationKey Then
                'Keys match
                Return True
            Else
                ' This falls back to the older hardware derivation. The empty check skips that
                ' second WMI-based derivation when no key file was read.
                If strUsersKey <> "" AndAlso strUsersKey = CalcActivationKey_Old() Then
                    'Keys match using original method of getting installation date
                    'Update user's activation key to the new format
                    SaveUsersActivationKey(strCalculatedActivationKey)

                    Return True
                End If

                Return False
            End If
        Catch ex As Exception
            ' The cursor is reset before the error box is shown. Any exception during
            ' verification counts as unlicensed.
            Cursor = Cursors.Default
            MessageBox.Show("An unexpected error occurred in attempting to validate your license to use this software.  Details follow:" & vbNewLine & vbNewLine _
                                & ex.ToString, "License Verification Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try
    End Function

    Private Function GetUsersActivationKey() As String
        Try
            ' A key file in DocumentPath takes precedence over one in the application's
            ' startup folder.
            Dim strFileSpec As String = IO.Path.Combine(ECM_Objects.Globals.DocumentPath, ACTIVATION_KEY_FILENAME)
            If Not IO.File.Exists(strFileSpec) Then
                strFileSpec = IO.Path.Combine(Application.StartupPath, ACTIVATION_KEY_FILENAME)
            End If

            Dim fiActivationKeyFile As New IO.FileInfo(strFileSpec)
            If fiActivationKeyFile.Exists Then
                With fiActivationKeyFile.OpenText()
                    ' Only the first line is read as the key. An empty file yields Nothing,
                    ' which VB compares equal to "", the same as no key.
                    Dim strActKey As String = .ReadLine()
                    .Close()
                    Return strActKey
                End With
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' This always targets DocumentPath, and any existing file there is replaced.
    ''' </summary>
    Private Sub SaveUsersActivationKey(ActKey As String)
        Dim fiActivationKeyFile As New IO.FileInfo(IO.Path.Combine(ECM_Objects.Globals.DocumentPath, ACTIVATION_KEY_FILENAME))

        If fiActivationKeyFile.Exists Then
            fiActivationKeyFile.Delete()
        End If

        With fiActivationKeyFile.CreateText
            .WriteLine(ActKey)
            .Close()
        End With
    End Sub

    Private Function CalcLicenseNumber() As String
        ' The drive letter is the first character of the system directory's root, so "C:\"
        ' gives "C".
        Dim strDrive As String = System.IO.Path.GetPathRoot(Environment.SystemDirectory).Substring(0, 1)
        ' The license number is the salted MD5 of the processor ID followed by the volume
        ' serial of the system drive. A different processor or system volume gives a different
        ' key.
        Return ComputeHash(GetProcessorID() & GetHDDSerialNumber(strDrive), "MD5", Encoding.UTF8.GetBytes(SLT1))
    End Function

    ''' <summary>
    ''' This older derivation uses the serial of the first physical disk instead of the system
    ''' volume serial. It is used only to recognise keys issued under it.
    ''' </summary>
    Private Function CalcLicenseNumber_Old() As String
        Dim strProcessorID As String = Nothing
        Try
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * from Win32_Processor")
            Dim collection As ManagementObjectCollection = searcher.Get()

            Dim mo As ManagementObject
            For Each mo In collection
                strProcessorID = CType(mo("ProcessorID"), String)
                If strProcessorID <> "" Then Exit For
            Next
        Catch ex As Exception
            strProcessorID = "Not Found"
        End Try
        ' An empty processor ID and a failed query both hash as "Not Found".
        If strProcessorID = "" Then strProcessorID = "Not Found"

        Dim strSerialNumber As String

        Try
            Dim aryDrives As ArrayList = New ArrayList
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            Dim collection As ManagementObjectCollection = searcher.Get()

            For Each drive As ManagementObject In collection
                Dim d As DriveInfo = New DriveInfo()
                d.Model = drive.Item("Model").ToString()
                d.Type = drive.Item("InterfaceType").ToString()
                aryDrives.Add(d)
            Next

            searcher = New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
            Dim intCntr As Integer = 0
            For Each disk As ManagementObject In searcher.Get()
                ' PhysicalMedia entries are paired with DiskDrive entries by enumeration
                ' position. If there are more media entries than drives, the index throws and
                ' the serial becomes "Not Found".
                Dim d As DriveInfo = CType(aryDrives(intCntr), DriveInfo)
                If disk("SerialNumber") Is Nothing Then
                    d.SerialNumber = "Not found"
                Else
                    d.SerialNumber = disk("SerialNumber").ToString()
                End If
                intCntr += 1
            Next

            ' Only the first enumerated drive's serial contributes to the license number.
            strSerialNumber = CType(aryDrives(0), DriveInfo).SerialNumber
        Catch ex As Exception
            strSerialNumber = "Not Found"
        End Try
        If strSerialNumber = "" Then strSerialNumber = "Not Found"

        ' Every literal in this method, including the different casings of "Not Found" and
        ' "Not found", is part of the hashed input. Changing one stops keys issued under this
        ' derivation from matching.
        Return ComputeHash(strProcessorID & strSerialNumber, "MD5", Encoding.UTF8.GetBytes(SLT1))
    End Function

    ''' <summary>
    ''' An empty argument means this computer's own license number. Passing a number computes
    ''' the activation key for that number instead.
    ''' </summary>
    Private Function CalcActivationKey(Optional LicenseNumber As String = "") As String
        If LicenseNumber = "" Then LicenseNumber = CalcLicenseNumber()

        Return ComputeHash(LicenseNumber, "SHA1", Encoding.UTF8.GetBytes(SLT2))
    End Function

    Private Function CalcActivationKey_Old(Optional LicenseNumber As String = "") As String
        If LicenseNumber = "" Then LicenseNumber = CalcLicenseNumber_Old()

        Return ComputeHash(LicenseNumber, "SHA1", Encoding.UTF8.GetBytes(SLT2))
    End Function

    Private Function GetProcessorID() As String
        Try
            Dim m_strProcessorID As String
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_Processor")
            Dim collection As ManagementObjectCollection = searcher.Get()

            Dim mo As ManagementObject
            For Each mo In collection
                ' If ProcessorID is Nothing, ToString throws and the catch returns "Not
                ' Found".
                m_strProcessorID = CType(mo("ProcessorID").ToString(), String)
                If m_strProcessorID <> "" Then
                    Return m_strProcessorID
                End If
            Next

            Return "Not Found"
        Catch ex As Exception
            Return "Not Found"
        End Try

    End Function

    Private Function GetHDDSerialNumber(strDrive As String) As String
        ' An empty drive letter defaults to C.
        If (strDrive = "") Then
            strDrive = "C"
        End If

        Try
            ' The WMI object path takes the form Win32_LogicalDisk.DeviceID="C:".
            Dim disk As ManagementObject = New ManagementObject("Win32_LogicalDisk.DeviceID=""" & Convert.ToString(strDrive) & ":""")
            disk.Get()
            Return disk("VolumeSerialNumber").ToString()
        Catch ex As Exception
            Return "Not Found"
        End Try
    End Function

    Public Shared Function ComputeHash(ByVal plainText As String,
    ByVal hashAlgorithm As String, ByVal saltBytes As Byte()) As String
        Dim i As Integer

        ' Salt must be specified.
        If (saltBytes Is Nothing) Then
            ' Only Nothing is rejected. An empty salt array is accepted, and the plain text is
            ' then hashed alone.
            Throw New Exception("Hash calculation error.")
        End If

        ' Allocate array, which will hold plain text and salt.
        Dim plainTextBytes As Byte() =
            Encoding.UTF8.GetBytes(plainText)
        ' The salt is appended after the plain text bytes, and the result is the hash bytes
        ' followed by the same salt bytes, Base64-encoded. With a 17-byte salt, MD5 gives 16 +
        ' 17 = 33 bytes, which is 44 Base64 characters. SHA1 gives 20 + 17 = 37 bytes, which
        ' is 52 characters.
        Dim plainTextWithSaltBytes As Byte() =
                New Byte(plainTextBytes.Length +
                             saltBytes.Length - 1) {}

        ' Copy plain text bytes into resulting array.
        For I = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(I) = plainTextBytes(I)
        Next

        ' Append salt bytes to the resulting array.
        For I = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainTextBytes.Length + I) =
                saltBytes(I)
        Next

        ' Because we support multiple hashing algorithms, we must define
        ' hash object as a common (abstract) base class. We will specify the
        ' actual hashing algorithm class later during object creation.
        Dim hash As HashAlgorithm

        ' Make sure hashing algorithm name is specified.
        If (hashAlgorithm Is Nothing) Then
            hashAlgorithm = ""
        End If

        ' Initialize appropriate hashing algorithm class.
        Select Case hashAlgorithm.ToUpper()
            Case "SHA1"
                hash = New SHA1Managed()

            Case "SHA256"
                hash = New SHA256Managed()

            Case "SHA384"
                hash = New SHA384Managed()

            Case "SHA512"
                hash = New SHA512Managed()

            Case Else
                ' Any other name, including an empty string or Nothing, falls back to MD5.
                hash = New MD5CryptoServiceProvider()
        End Select

        ' Compute hash value of our plain text with appended salt.
        Dim hashBytes As Byte() =
            hash.ComputeHash(plainTextWithSaltBytes)

        ' Create array which will hold hash and original salt bytes.
        Dim hashWithSaltBytes As Byte() =
                    New Byte(hashBytes.Length +
                                 saltBytes.Length - 1) {}

        ' Copy hash bytes into resulting array.
        For I = 0 To hashBytes.Length - 1
            hashWithSaltBytes(I) = hashBytes(I)
        Next

        ' Append salt bytes to the result.
        For I = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + I) =
                saltBytes(I)
        Next

        ' Convert result into a base64-encoded string.
        Dim hashValue As String =
            Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.
        Return hashValue

    End Function

#Region "Proxy: Distributor Sync"

    'Distributor/DealerToolbox File Sync Timer
    Private Sub tmrUpload_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUpload.Tick
        ' Ticks do nothing unless automatic distributor sync is enabled in settings.
        If Globals.Settings.DISTRIBUTOR_SYNC_AUTO Then
            Dim BoxContents As String = String.Empty
            Dim NewIdentifier As String = String.Empty

            'Upload these files
            UploadFilesToDealerToolbox(App.License.CustomerID)
        End If
    End Sub

#End Region

#Region "Flash Loader"
    'Menu Method to Open Serial Flash Loader Tool
    Private Sub mnu_Serial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Serial.Click
        Dim SerialFlashLoaderWindow As System.Windows.Window

        SerialFlashLoaderWindow = New WPF_Controls.SerialFlashLoader
        ' Topmost keeps the WPF tool above the Windows Forms main window. ShowDialog blocks
        ' until it closes.
        SerialFlashLoaderWindow.Topmost = True
        SerialFlashLoaderWindow.WindowStartupLocation = Windows.WindowStartupLocation.CenterScreen
        SerialFlashLoaderWindow.ShowDialog()
    End Sub
#End Region

    Private Sub mnuFileAppPgmSaveAs_Click(sender As Object, e As System.EventArgs) Handles mnu_FileAppPgmSaveAs.Click
        SaveAsAppAndProg()
    End Sub

    Private Sub SaveAsAppAndProg()

        dlgFileNew.bCheckSaveasClick = True
        Dim ofrm As New dlgFileNew
        Dim ifrmMdiChildActive As frmEditor = Nothing
        Dim wfrmMdiChildActive As frmWPFEditor = Nothing
        Dim intCurrentRow As Integer = -1

        ' set the optionvalue
        If GetType(frmEditor) Is ActiveMdiChild.GetType Then
            ifrmMdiChildActive = CType(Me.ActiveMdiChild, frmEditor)
            ofrm.SaveAsoptionvalue = ifrmMdiChildActive.Model.MotorProductType
        Else
            wfrmMdiChildActive = CType(Me.ActiveMdiChild, frmWPFEditor)
            ofrm.SaveAsoptionvalue = wfrmMdiChildActive.Model.MotorProductType
        End If

        If ofrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The placeholder is immediately replaced by the active editor's ECMApplication.
            Dim App As ECM_Objects.ECM_Application = New ECM_Objects.ECM_Application("")
            If Not IsNothing(ifrmMdiChildActive) Then
                App = ifrmMdiChildActive.ECMApplication
            Else
                App = wfrmMdiChildActive.ECMApplication
            End If

            'save the BaseApp.Info.AppName
            App.Info.AppName = ofrm.txtAppName.Text
            ' save BaseApp.Info.Notes
            App.Info.Notes = ofrm.txtAppNotes.Text
            ' save BaseApp.Info.PlantFilter
            App.Info.PlantFilter = ofrm.txtFilter.Text
            ' set the BaseApp.Info.Customer
            App.Info.Customer = ECM_Objects.ECM_ModelFileCompiler.Customer
            ' set the BaseApp.Info.FileSpec
            App.Info.FileSpec = IO.Path.Combine(Globals.Settings.DATA_FILE_PATH, App.Info.AppName & "." & ECM_Objects.ECM_Application.AppFileType)

            ' if the file name being compiled already exists then error out and exit. Use "save as" command for appropriate workflow
            Dim infirst As System.IO.FileInfo
            infirst = New System.IO.FileInfo(App.Info.FileSpec)
            ' An existing file with that name aborts the operation before the second dialog,
            ' so nothing is saved.
            If infirst.Exists Then
                MsgBox("An application by that name already exists.  No new application created.", MsgBoxStyle.OkOnly, "App Exists Error")
                Exit Sub
            End If

            Dim frm As New dlgMdlEdit
            frm.Text = "Enter your Save As motor program name here"
            frm.txtMtrPgmName.Text = ofrm.txtMtrPgmName.Text
            ' The program name is fixed to the one entered in the first dialog. The model is
            ' renamed from that same field.
            frm.txtMtrPgmName.Enabled = False
            frm.cboPubStatus.Text = "Current"
            frm.cboPubStatus.Enabled = True
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim ECMFile As New ECM_Objects.ECM_ModelFileCompiler
                Dim ECMCurrentModel As ECM_Objects.ECM_Model
                If Not IsNothing(ifrmMdiChildActive) Then
                    ECMCurrentModel = ifrmMdiChildActive.Model
                Else
                    ECMCurrentModel = wfrmMdiChildActive.Model
                End If
                'FIND ECMCURRENTMODEL IN APPLICATION.  Currently, the only model pulled in is a brand new model.
                '  If same model name, delete its entry.  Sequence of DELETE. Add to application.
                For Each baseMdl As ECM_Objects.ECM_Model In App.Models
                    If baseMdl.MdlName = ECMCurrentModel.MdlName Then
                        intCurrentRow = App.Models.IndexOf(baseMdl)
                    End If
                Next

                'DELETE the old model
                If intCurrentRow >= 0 Then App.Models.RemoveAt(intCurrentRow)
                App.Models.Remove(ECMCurrentModel)

                ECMCurrentModel.MdlName = ofrm.txtMtrPgmName.Text
                ECMCurrentModel.PublicationStatus = getPubStatus(frm.cboPubStatus.Text)
                ECMCurrentModel.Notes = frm.txtNotes.Text
                ECMCurrentModel.OEMPartNumber = frm.txtOEMPrtNbr.Text
                ECMCurrentModel.RPartNumber = frm.txtRPNbr.Text
                App.Models.Add(ECMCurrentModel)

                'SET PRODUCTTYPE FILTER!!
                ECM_Objects.ECM_ModelFileCompiler.MotorProductType = App.Info.MotorProductType
                ' A new GUID is generated as the file prefix on every Save As.
                Dim strFilePrefix As String = System.Guid.NewGuid.ToString
                ECMFile.SaveApplication(App, ECMCurrentModel.MdlName, strFilePrefix)
                If Not IsNothing(ifrmMdiChildActive) Then
                    ifrmMdiChildActive.Close()
                Else
                    wfrmMdiChildActive.Close()
                End If
                ' The old editor window is closed and the saved model is reopened in a new
                ' one.
                OpenModel(App, ECMCurrentModel, False)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Matching ignores case. Unrecognised text maps to CURRENT.
    ''' </summary>
    Private Function getPubStatus(ByVal strPubStat As String) As ECM_Objects.ECM_Model.PubState
        Select Case strPubStat.ToLower
            Case "current"
                Return ECM_Objects.ECM_Model.PubState.CURRENT
            Case "published"
                Return ECM_Objects.ECM_Model.PubState.PUBLISHED
            Case "deleted"
                Return ECM_Objects.ECM_Model.PubState.DELETED
            Case Else
                Return ECM_Objects.ECM_Model.PubState.CURRENT
        End Select
    End Function

    ''' <summary>
    ''' The three 32-bit fields follow the Win32 DEV_BROADCAST_HDR header: size, device type and
    ''' a reserved value.
    ''' </summary>
    Public Structure DEV_BROADCAST_HDR
        Public dbch_size As Int32
        Public dbch_devicetype As Int32
        Public dbch_reserved As Int32
    End Structure

End Class
