Imports C1.WPF.DataGrid
Imports System.Text
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Media
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports MenuItem = System.Windows.Controls.MenuItem
Imports ContextMenu = System.Windows.Controls.ContextMenu

''' <summary>
''' Shows application programs in a grid grouped by motor product type and then by application,
''' loading the rows from a local folder or from a web service. Setting MPTs or calling Reload
''' starts a background thread; in local mode, setting FilterString does too. The thread builds a
''' flat list of AppPgmDataItem rows and passes it through the Dispatcher to SetItemsSource, which
''' binds the list, groups it and raises Completed. The loaders read FilePath, ImagePath,
''' LegacyExtensions, OEMCode, IsLocal and Use2P3, so these should be set before MPTs, because the
''' MPTs setter starts a load. Right-clicks and double-clicks become events for the host, and
''' EnableDetails and EnableImage add or remove columns and resize item rows.
''' </summary>
Public Class ctlAppPgmGrid
    Dim _imagePath As String = String.Empty
    Dim _filePath As String = String.Empty
    Dim _mpts As MotorProductTypes
    Dim _isLocal As Boolean
    Dim _use2P3 As Boolean
    Dim _ws As ECM_Proxy.FileOperationsProxy
    Dim _oemCode As String
    ''' <summary>
    ''' Extensions of legacy files that GetLocalFiles scans only when Use2P3 is True.
    ''' </summary>
    Dim _legacyExtensions As New Specialized.StringCollection
    Dim _filterString As String = String.Empty
    ''' <summary>
    ''' The details and image columns are kept here so EnableDetails and EnableImage can put them
    ''' back after they are removed from the grid.
    ''' </summary>
    Dim _detailsColumn As DataGridColumn
    Dim _imageColumn As DataGridColumn
    Dim _uploadToProd As Boolean
    Dim Settings As Object = ECM_Toolbox_Application.ECMApplication.Settings
    Const DELIMCHAR As String = "~"
    Const WS_Acct = "Toolbox"
    ''' <summary>
    ''' Salt bytes for the second hash that GetServerFiles sends to the web service.
    ''' </summary>
    Const SLT2 As String = "FentaFen"
    ''' <summary>
    ''' Passed as the first argument to GetFilesByOEMCode and used as the plain text of both hashes
    ''' in GetServerFiles.
    ''' </summary>
    Const OEM_Code As String = "Toolbox"
    ''' <summary>
    ''' The most recently started loader thread. Each loader compares itself with this field, so
    ''' only the latest load publishes rows.
    ''' </summary>
    Dim fileRetreiver As Threading.Thread
    Dim ts As ThreadStart
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' A single proxy is created here and reused by every server load; UploadToProduction
        ' writes through to it.
        _ws = New ECM_Proxy.FileOperationsProxy

        ' Add any initialization after the InitializeComponent() call.
        _detailsColumn = dgAppPgm.Columns("PgmInfo")
        _imageColumn = dgAppPgm.Columns("Image")
        dgAppPgm.Columns.Remove(dgAppPgm.Columns("PgmInfo"))

        dgAppPgm.SelectedBackground = New SolidColorBrush(Colors.SteelBlue)
        dgAppPgm.MouseOverBrush = New SolidColorBrush(Colors.LightSteelBlue)
    End Sub

    Private Sub GroupColumns()
        Try
            ' Grouping by MPT first and then by AppName gives top-level product type groups
            ' holding one child group per application. The right-click handler depends on this: a
            ' group row with no ParentGroup is a product type group.
            dgAppPgm.GroupBy(dgAppPgm.Columns("MPT"), DataGridSortDirection.Descending, True)
            dgAppPgm.GroupBy(dgAppPgm.Columns("AppName"), DataGridSortDirection.Descending, True)

            ' Single-row selection is used in the same mode in which context menus are offered:
            ' local files without 2P3.
            If Not _use2P3 AndAlso _isLocal Then
                dgAppPgm.SelectionMode = DataGridSelectionMode.SingleRow
            Else
                dgAppPgm.SelectionMode = DataGridSelectionMode.MultiRow
            End If
            ' All groups start collapsed, so only the product type group rows show after each
            ' load.
            dgAppPgm.Rows.CollapseAll()
        Catch ex As Exception

        End Try
    End Sub

#Region "Context Menu Commands"
    ''' <summary>
    ''' Each menu item carries its AppPgmDataItem in DataContext, set when the menu was built, and
    ''' each handler raises the matching event with that item.
    ''' </summary>
    Private Sub editAppCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent EditApplication(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub copyAppCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent CopyApplication(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub deleteAppCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent DeleteApplication(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub newMotorProgramCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent AddNewMotorProgram(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub editCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Edit(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub copyCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Copy(DirectCast(sender, MenuItem).DataContext)
    End Sub

    Private Sub deleteCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Delete(DirectCast(sender, MenuItem).DataContext)
    End Sub
#End Region

    ''' <summary>
    ''' Open passes the grid's sender and arguments. The other item events pass the row's
    ''' AppPgmDataItem, or for application-level commands the first item found with that application
    ''' name.
    ''' </summary>
    Public Event Open(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Edit(ByVal app As AppPgmDataItem)
    Public Event Copy(ByVal app As AppPgmDataItem)
    Public Event Delete(ByVal app As AppPgmDataItem)
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EditApplication(ByVal app As AppPgmDataItem)
    Public Event CopyApplication(ByVal app As AppPgmDataItem)
    Public Event DeleteApplication(ByVal app As AppPgmDataItem)
    Public Event AddNewMotorProgram(ByVal app As AppPgmDataItem)
    Public Event Completed()

    Private Sub dgAppPgm_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgAppPgm.MouseDoubleClick
        ' A double-click on a program row opens it. On group rows it instead toggles their
        ' expansion.
        If dgAppPgm.SelectedItem IsNot Nothing AndAlso dgAppPgm.SelectedItem.GetType Is GetType(AppPgmDataItem) Then
            RaiseEvent Open(sender, e)
        Else
            For Each row In dgAppPgm.Selection.SelectedRows
                If row.GetType Is GetType(DataGridGroupRow) Then
                    If DirectCast(row, DataGridGroupRow).GroupRowsVisibility = Windows.Visibility.Collapsed Then
                        ' The FindRows predicate picks every selected group row, so each selected
                        ' group is expanded or collapsed, not only the current loop row.
                        dgAppPgm.Rows.Expand(AddressOf FindRows)
                    Else
                        dgAppPgm.Rows.Collapse(AddressOf FindRows)
                    End If
                End If
            Next
        End If
    End Sub

    Private Shared Function FindRows(ByVal rows As DataGridGroupRow) As Boolean
        If rows.IsSelected Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub dgAppPgm_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAppPgm.SelectionChanged
        RaiseEvent SelectionChanged(sender, e)
    End Sub

    Private Sub dgAppPgm_MouseRightButtonDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAppPgm.MouseRightButtonDown
        ' Context menus exist only for local files without 2P3. In other modes the grid's
        ' ContextMenu is left as it was.
        If Not _use2P3 AndAlso _isLocal Then
            Dim found As Boolean = False
            ' A fresh menu is built for the row under the mouse on every right-click and set on
            ' the grid, so that menu opens for this click.
            For Each row As DataGridRow In dgAppPgm.Rows
                If row.IsMouseOver Then
                    ' A program row gets the program-level Edit, Copy and Delete commands.
                    If row.Type = DataGridRowType.Item Then
                        Dim menuItemEdit As New MenuItem
                        menuItemEdit.Header = "Edit"
                        menuItemEdit.DataContext = DirectCast(row.DataItem, AppPgmDataItem)

                        Dim menuItemCopy As New MenuItem
                        menuItemCopy.Header = "Copy"
                        menuItemCopy.DataContext = DirectCast(row.DataItem, AppPgmDataItem)

                        Dim menuItemDelete As New MenuItem
                        menuItemDelete.Header = "Delete"
                        menuItemDelete.DataContext = DirectCast(row.DataItem, AppPgmDataItem)

                        AddHandler menuItemEdit.Click, AddressOf editCommand
                        AddHandler menuItemCopy.Click, AddressOf copyCommand
                        AddHandler menuItemDelete.Click, AddressOf deleteCommand

                        Dim contextMenuProgram As New ContextMenu
                        contextMenuProgram.Items.Add(menuItemEdit)
                        contextMenuProgram.Items.Add(menuItemCopy)
                        contextMenuProgram.Items.Add(menuItemDelete)

                        dgAppPgm.ContextMenu = contextMenuProgram
                        found = True
                        Exit For
                    ElseIf row.Type = DataGridRowType.Group Then
                        ' A top-level product type group gets no menu. Leaving the loop with found
                        ' False clears the menu below.
                        If row.ParentGroup Is Nothing Then
                            'Parent Group 
                            Exit For
                        Else 'Child Group
                            ' The code treats a child group's DataItem as the application name and
                            ' looks up a data item with that name to stand for the application.
                            Dim appName As String = row.DataItem
                            ' If no item has that name, no menu is shown. Every row of an
                            ' application copies the same application fields, so any match can
                            ' stand for it.
                            Dim appPgm As AppPgmDataItem = FindApp(appName)
                            If appPgm Is Nothing Then Exit For
                            Dim menuItemEdit As New MenuItem
                            menuItemEdit.Header = "Edit"
                            menuItemEdit.DataContext = appPgm

                            Dim menuItemCopy As New MenuItem
                            menuItemCopy.Header = "Copy"
                            menuItemCopy.DataContext = appPgm

                            Dim menuItemDelete As New MenuItem
                            menuItemDelete.Header = "Delete"
                            menuItemDelete.DataContext = appPgm

                            Dim menuItemNewPgm As New MenuItem
                            menuItemNewPgm.Header = "Add New Motor Program"
                            menuItemNewPgm.DataContext = appPgm

                            AddHandler menuItemEdit.Click, AddressOf editAppCommand
                            AddHandler menuItemCopy.Click, AddressOf copyAppCommand
                            AddHandler menuItemDelete.Click, AddressOf deleteAppCommand
                            AddHandler menuItemNewPgm.Click, AddressOf newMotorProgramCommand

                            Dim contextMenuProgram As New ContextMenu
                            contextMenuProgram.Items.Add(menuItemEdit)
                            contextMenuProgram.Items.Add(menuItemCopy)
                            contextMenuProgram.Items.Add(menuItemDelete)
                            contextMenuProgram.Items.Add(menuItemNewPgm)

                            dgAppPgm.ContextMenu = contextMenuProgram
                            found = True
                            Exit For
                        End If
                    Else
                        ' Other row types under the mouse stop the search without a menu.
                        Exit For
                    End If
                End If
            Next
            ' Clearing the menu here stops a menu from an earlier right-click from showing on a
            ' row that has none.
            If Not found Then
                dgAppPgm.ContextMenu = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Linear scan of the bound list that returns the first item whose AppName equals name, or
    ''' Nothing if none does.
    ''' </summary>
    Private Function FindApp(ByVal name As String) As AppPgmDataItem
        For Each app As AppPgmDataItem In dgAppPgm.ItemsSource
            If app.AppName = name Then
                Return app
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' In server mode a new filter is only stored; it has no effect until a local load reads it.
    ''' </summary>
    Public Property FilterString() As String
        Get
            Return _filterString
        End Get
        Set(ByVal value As String)
            _filterString = value
            If _isLocal Then
                ts = New ThreadStart(AddressOf GetLocalFiles)
                fileRetreiver = New Threading.Thread(ts)
                fileRetreiver.Start()
            End If
        End Set
    End Property

    Public Property UploadToProduction() As Boolean
        Get
            Return _uploadToProd
        End Get
        Set(ByVal value As Boolean)
            _uploadToProd = value
            _ws.UploadToProduction = value
        End Set
    End Property

    ''' <summary>
    ''' The collection is used as given, with no copy, so changes the caller makes later show in the
    ''' next 2P3 scan.
    ''' </summary>
    Public Property LegacyExtensions() As Specialized.StringCollection
        Get
            Return _legacyExtensions
        End Get
        Set(ByVal value As Specialized.StringCollection)
            _legacyExtensions = value
        End Set
    End Property

    Public Property OEMCode() As String
        Get
            Return _oemCode
        End Get
        Set(ByVal value As String)
            _oemCode = value
        End Set
    End Property

    Public Property ImagePath() As String
        Get
            Return _imagePath
        End Get
        Set(ByVal value As String)
            _imagePath = value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this always starts a load, local or server depending on IsLocal. GetLocalFiles also
    ''' reads its Keys, so it must not be Nothing when a local load runs.
    ''' </summary>
    Public Property MPTs() As MotorProductTypes
        Get
            Return _mpts
        End Get
        Set(ByVal value As MotorProductTypes)
            _mpts = value
            If _isLocal Then
                ts = New ThreadStart(AddressOf GetLocalFiles)
                fileRetreiver = New Threading.Thread(ts)
                fileRetreiver.Start()
            Else
                ts = New ThreadStart(AddressOf GetServerFiles)
                fileRetreiver = New Threading.Thread(ts)
                fileRetreiver.Start()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting False removes the Status column, and nothing here adds it back. EnableDetails then
    ''' places the details column after PgmName instead.
    ''' </summary>
    Public Property IsLocal() As Boolean
        Get
            Return _isLocal
        End Get
        Set(ByVal value As Boolean)
            _isLocal = value
            If Not value Then
                dgAppPgm.Columns.Remove(dgAppPgm.Columns("Status"))
            End If
        End Set
    End Property

    Public Property Use2P3() As Boolean
        Get
            Return _use2P3
        End Get
        Set(ByVal value As Boolean)
            _use2P3 = value
        End Set
    End Property

    ''' <summary>
    ''' Each call starts a new thread and replaces fileRetreiver. Earlier threads keep running, but
    ''' their results are dropped by the check at the end of each loader.
    ''' </summary>
    Public Sub Reload()
        If _isLocal Then
            ts = New ThreadStart(AddressOf GetLocalFiles)
            fileRetreiver = New Threading.Thread(ts)
            fileRetreiver.Start()
        Else
            ts = New ThreadStart(AddressOf GetServerFiles)
            fileRetreiver = New Threading.Thread(ts)
            fileRetreiver.Start()
        End If
    End Sub

    ''' <summary>
    ''' Matches the signature of SetItemsSource so the worker thread can queue it on the Dispatcher.
    ''' </summary>
    Private Delegate Sub UICallerDelegate(ByVal items As List(Of AppPgmDataItem))

    ''' <summary>
    ''' Aborts only the latest loader thread. Older threads started by earlier calls are not tracked
    ''' here.
    ''' </summary>
    Public Sub StopThreads()
        If fileRetreiver IsNot Nothing Then fileRetreiver.Abort()
    End Sub

    ''' <summary>
    ''' Hashes the UTF-8 bytes of plainText followed by saltBytes, then returns the digest followed
    ''' by the salt, as Base64. For example, a 16-byte MD5 digest plus a 7-byte salt makes 23 bytes,
    ''' which encode to 32 Base64 characters.
    ''' </summary>
    Public Shared Function ComputeHash(plainText As String,
       hashAlgorithm As String,
       saltBytes As Byte()) As String

        ' A salt is required. Encoding.GetBytes also throws if plainText is Nothing.
        If saltBytes Is Nothing Then
            Throw New Exception("Hash calculation error.")
        End If

        Dim plainData As Byte() = Encoding.UTF8.GetBytes(plainText)
        Dim plainTextWithSaltBytes As Byte() = Nothing

        ' The buffer is exactly plain text length plus salt length, with the plain bytes first and
        ' the salt after them.
        plainTextWithSaltBytes = New Byte(plainData.Length + saltBytes.Length - 1) {}

        For i As Integer = 0 To plainData.Length - 1
            plainTextWithSaltBytes(i) = plainData(i)
        Next i

        For i As Integer = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainData.Length + i) = saltBytes(i)
        Next i

        Dim hash As HashAlgorithm = Nothing
        ' A Nothing algorithm name becomes empty and, like any name not listed, falls through to
        ' MD5. Matching ignores case because of ToUpper.
        If hashAlgorithm Is Nothing Then
            hashAlgorithm = ""
        End If
        Select Case hashAlgorithm.ToUpper()
            Case "SHA1"
                hash = New SHA1Managed()
                Exit Select
            Case "SHA256"
                hash = New SHA256Managed()
                Exit Select
            Case "SHA384"
                hash = New SHA384Managed()
                Exit Select
            Case "SHA512"
                hash = New SHA512Managed()
                Exit Select
            Case Else
                hash = New MD5CryptoServiceProvider()
                Exit Select
        End Select

        Dim hashBytes As Byte() = hash.ComputeHash(plainTextWithSaltBytes)

        ' The salt is appended after the digest, so the output carries both: digest bytes first,
        ' then salt bytes.
        Dim hashWithSaltBytes As Byte() = New Byte(hashBytes.Length + saltBytes.Length - 1) {}

        For i As Integer = 0 To hashBytes.Length - 1
            hashWithSaltBytes(i) = hashBytes(i)
        Next i

        For i As Integer = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + i) = saltBytes(i)
        Next i

        Dim hashValue As String = Convert.ToBase64String(hashWithSaltBytes)

        Return hashValue

    End Function

    ''' <summary>
    ''' Turning details on inserts the saved column after Status, or after PgmName when Status is
    ''' gone. For example, with Status at index 3 it goes in at 4 and item rows become 100 pixels
    ''' tall. Turning it off sets item rows to 50 pixels if the image column is present, otherwise
    ''' 25.
    ''' </summary>
    Public Sub EnableDetails(ByVal enable As Boolean)
        If enable Then
            Dim index As Integer
            If dgAppPgm.Columns("Status") IsNot Nothing Then
                index = dgAppPgm.Columns.IndexOf(dgAppPgm.Columns("Status"))
            Else
                index = dgAppPgm.Columns.IndexOf(dgAppPgm.Columns("PgmName"))
            End If
            dgAppPgm.Columns.Insert(index + 1, _detailsColumn)
            dgAppPgm.Columns(index + 1).DisplayIndex = index + 1
            ' Heights are set only on rows that exist now. Rows bound by a later load are not
            ' resized here.
            For Each row As DataGridRow In dgAppPgm.Rows
                If row.Type = DataGridRowType.Item Then
                    row.Height = New DataGridLength(100, DataGridUnitType.Pixel)
                End If
            Next
        Else
            dgAppPgm.Columns.Remove(dgAppPgm.Columns("PgmInfo"))
            If dgAppPgm.Columns("Image") IsNot Nothing Then
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(50, DataGridUnitType.Pixel)
                    End If
                Next
            Else
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(25, DataGridUnitType.Pixel)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The image column always goes in first. Item row height follows the details column: 100
    ''' pixels when it is present, otherwise 50 with the image column or 25 without it.
    ''' </summary>
    Public Sub EnableImage(ByVal enable As Boolean)
        If enable Then

            dgAppPgm.Columns.Insert(0, _imageColumn)
            dgAppPgm.Columns(0).DisplayIndex = 0
            If dgAppPgm.Columns("PgmInfo") IsNot Nothing Then
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(100, DataGridUnitType.Pixel)
                    End If
                Next
            Else
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(50, DataGridUnitType.Pixel)
                    End If
                Next
            End If
        Else
            dgAppPgm.Columns.Remove(dgAppPgm.Columns("Image"))
            If dgAppPgm.Columns("PgmInfo") IsNot Nothing Then
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(100, DataGridUnitType.Pixel)
                    End If
                Next
            Else
                For Each row As DataGridRow In dgAppPgm.Rows
                    If row.Type = DataGridRowType.Item Then
                        row.Height = New DataGridLength(25, DataGridUnitType.Pixel)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the loader thread. It builds one row per model of each application, plus one row per
    ''' legacy file when Use2P3 is on.
    ''' </summary>
    Private Sub GetLocalFiles()
        Dim items As New List(Of AppPgmDataItem)
        Dim dir As New System.IO.DirectoryInfo(_filePath)
        Dim files As System.IO.FileInfo() = Nothing
        Dim errList As New List(Of String)
        ' If the folder does not exist, files stays Nothing and is still passed to the enumerator.
        If System.IO.Directory.Exists(dir.FullName) Then
            files = dir.GetFiles(("*." & ECM_Application.AppFileType)).Concat(dir.GetFiles("*." & ECM_Application.AppLegacyFileType)).ToArray()
        End If

        ' Applications are filtered by _filterString and by the product type keys in _mpts. File
        ' errors are collected in errList rather than thrown.
        Dim appInfos As ECM_Objects.ECM_Application_Infos = New ECM_Objects.ECM_ModelFileCompiler().EnumerateECMApplications(_filePath, _filterString, _mpts.Keys.ToArray(), files, errList)

        If appInfos IsNot Nothing AndAlso appInfos.Count > 0 Then
            For Each appInfo As ECM_Objects.ECM_Application_Info In appInfos
                Dim app As New AppPgmDataItem
                ' Product type values 7 and 13 are mapped to 26 before the value is parsed into
                ' ProductTypes and looked up in _mpts. For example, an application of type 13
                ' shows under the _mpts entry for ProductTypes value 26.
                Dim mpt As MotorProductType = _mpts(System.Enum.Parse(GetType(UserMemory.ProductTypes), If(CStr(appInfo.MotorProductType) = "7" OrElse CStr(appInfo.MotorProductType) = "13", "26", CStr(appInfo.MotorProductType))))
                app.AppName = appInfo.AppName
                app.FileName = appInfo.FileSpec
                ' The image in the graphics subfolder is used when that file exists. Otherwise the
                ' path in the image folder's root is used without checking it.
                If Not System.IO.File.Exists(Me.ImagePath & "\graphics\" & mpt.ImageName) Then
                    app.ImageSource = ImagePath & "\" & mpt.ImageName
                Else
                    app.ImageSource = ImagePath & "\graphics\" & mpt.ImageName
                End If

                app.MPT = mpt.Name
                app.MPTValue = CInt(mpt.Type)
                app.AppNotes = appInfo.Notes
                ' The application item itself is never added. Only its model rows are, so an
                ' application with no models shows no rows.
                If appInfo.ModelInfos IsNot Nothing AndAlso appInfo.ModelInfos.Count > 0 Then
                    For Each modelInfo As ECM_Model_Info In appInfo.ModelInfos
                        Dim pgm As New AppPgmDataItem
                        pgm.AppName = app.AppName
                        pgm.FileName = app.FileName
                        pgm.ImageSource = app.ImageSource
                        pgm.MPT = app.MPT
                        pgm.MPTValue = app.MPTValue
                        pgm.AppNotes = app.AppNotes
                        pgm.PgmName = modelInfo.MdlName
                        pgm.EditedBy = modelInfo.EditedBy
                        ' The date becomes text in the current culture's short date format.
                        pgm.LastUpdateDate = modelInfo.LastEdited.ToShortDateString
                        pgm.Status = modelInfo.PubStatus.ToString
                        ' Publication states other than these three leave StatusIconSource unset.
                        Select Case modelInfo.PubStatus
                            Case ECM_Model.PubState.Unpub
                                pgm.StatusIconSource = ImagePath & "\16Document.ico"
                            Case ECM_Model.PubState.Obsolete
                                pgm.StatusIconSource = ImagePath & "\16Trash.ico"
                            Case ECM_Model.PubState.Pub
                                pgm.StatusIconSource = ImagePath & "\16DocumentPublished.ico"
                        End Select
                        pgm.PartNumber = modelInfo.OEMPartNumber
                        pgm.PgmNotes = modelInfo.Notes
                        items.Add(pgm)
                    Next
                End If
            Next
        End If

        ' Each legacy file that matches a listed extension is read with LoadFile23 and becomes one
        ' row under the CTKOBX product type.
        If _use2P3 AndAlso System.IO.Directory.Exists(Me.FilePath) Then
            Dim dirInfo As New IO.DirectoryInfo(Me.FilePath)
            For Each ext In Me.LegacyExtensions
                Dim IMMfiles() As System.IO.FileInfo = dirInfo.GetFiles(("*." & ext))
                For Each fi As System.IO.FileInfo In IMMfiles
                    Dim dist As New ECM_Objects.ECM_2P3_DISTRIBUTOR
                    dist.LoadFile23(fi.FullName, "")
                    Dim item As AppPgmDataItem = New AppPgmDataItem
                    item.FileName = fi.FullName
                    ' AppName is the text after the last backslash, and PgmName is AppName up to
                    ' its first dot. For example, a path ending in \Fan.Motor.x gives AppName
                    ' Fan.Motor.x and PgmName Fan. The *.ext pattern ensures a dot is present.
                    item.AppName = item.FileName.Substring(item.FileName.LastIndexOf("\") + 1)
                    item.PgmName = item.AppName.Substring(0, item.AppName.IndexOf("."))
                    If Not System.IO.File.Exists(Me.ImagePath & "\graphics\" & Me.MPTs(UserMemory.ProductTypes.CTKOBX).ImageName) Then
                        item.ImageSource = ImagePath & "\" & Me.MPTs(UserMemory.ProductTypes.CTKOBX).ImageName
                    Else
                        item.ImageSource = ImagePath & "\graphics\" & Me.MPTs(UserMemory.ProductTypes.CTKOBX).ImageName
                    End If

                    item.MPT = Me.MPTs(UserMemory.ProductTypes.CTKOBX).Name
                    item.MPTValue = CInt(UserMemory.ProductTypes.CTKOBX)
                    item.EditedBy = dist.CustDesigner
                    item.LastUpdateDate = dist.CustDesignDate
                    item.HorsePower = dist.HP
                    item.PartNumber = dist.CustPartNumber
                    item.PgmNotes = dist.CustDescription
                    items.Add(item)
                Next
            Next

        End If

        ' File errors are shown in a system-modal box from the loader thread, which waits until
        ' the box is closed before its rows are published.
        If errList.Count > 0 Then
            Dim err As String = ""
            For Each line In errList
                err = err & vbCr & vbTab & line
            Next
            MsgBox("Error loading these files:" & err, MsgBoxStyle.SystemModal, "Error Loading Files")
        End If

        ' If a newer load has replaced fileRetreiver since this thread started, its rows are
        ' dropped so an older load cannot overwrite newer rows.
        If Thread.CurrentThread IsNot fileRetreiver Then Return
        Dim callback As New UICallerDelegate(AddressOf SetItemsSource)
        ' BeginInvoke queues SetItemsSource on the UI thread at Input priority, because the grid
        ' may only be changed from that thread.
        Me.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input, callback, items)
    End Sub

    ''' <summary>
    ''' Runs on the loader thread and asks the web service for this OEM code's programs, then turns
    ''' each record into one grid row.
    ''' </summary>
    Private Sub GetServerFiles()
        Dim items As New List(Of AppPgmDataItem)
        Dim serverFiles As New List(Of ECM_Objects.ProgramMetadata)

        Dim hash1, hash2 As String
        ' The first hash combines the fixed account code with _oemCode and is salted with _oemCode
        ' itself. The second hashes the account code alone with the SLT2 salt.
        hash1 = ComputeHash(OEM_Code & Me._oemCode, "MD5", Encoding.UTF8.GetBytes(Me._oemCode))
        hash2 = ComputeHash(OEM_Code, "SHA1", Encoding.UTF8.GetBytes(SLT2))
        Try
            serverFiles = _ws.GetFilesByOEMCode(OEM_Code, hash1, hash2, Me._oemCode)
        Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
            serverFiles = New List(Of ECM_Objects.ProgramMetadata)
            MsgBox("Error loading server files:" & vbCr & vbTab & ex.Message, MsgBoxStyle.SystemModal, "Error Loading Files")
        End Try

        For Each rec In serverFiles
            Dim appPgm As AppPgmDataItem = New AppPgmDataItem
            appPgm.AppName = rec.FileName
            For Each mpt In _mpts.Values
                ' A record matches the product type with the same value. Records with MPTID 7 or
                ' 13 also match Interrogations2. If nothing matches, MPT and ImageSource stay
                ' unset, but the row is still added.
                If rec.MPTID = CInt(mpt.Type) OrElse (mpt.Type = UserMemory.ProductTypes.Interrogations2 AndAlso (rec.MPTID = 7 OrElse rec.MPTID = 13)) Then
                    If Not System.IO.File.Exists(Me.ImagePath & "\graphics\" & mpt.ImageName) Then
                        appPgm.ImageSource = ImagePath & "\" & mpt.ImageName
                    Else
                        appPgm.ImageSource = ImagePath & "\graphics\" & mpt.ImageName
                    End If

                    appPgm.MPT = mpt.Name
                    Exit For
                End If
            Next
            ' The raw MPTID is stored even when it matched Interrogations2 through 7 or 13.
            appPgm.MPTValue = rec.MPTID
            appPgm.PgmName = rec.PgmName
            appPgm.LastUpdateDate = rec.LastUpdateDate.ToShortDateString
            appPgm.HorsePower = rec.HorsePower
            appPgm.Voltage = rec.Volts
            appPgm.PartNumber = rec.PrtNbr
            items.Add(appPgm)
        Next

        If Thread.CurrentThread IsNot fileRetreiver Then Return
        Dim callback As New UICallerDelegate(AddressOf SetItemsSource)
        Me.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input, callback, items)
    End Sub

    ''' <summary>
    ''' Must run on the UI thread. It regroups and collapses the grid on every call and then raises
    ''' Completed, which makes it the last step of each load.
    ''' </summary>
    Public Sub SetItemsSource(ByVal items As List(Of AppPgmDataItem))
        dgAppPgm.ItemsSource = items
        GroupColumns()
        RaiseEvent Completed()
    End Sub
End Class
