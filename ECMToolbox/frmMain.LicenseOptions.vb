' Keeps the main form's shortcut toolbar, background picture, support address, schema versions,
' distributor file uploads and per-product license flags in step with stored settings.
' LoadToolbarShortcuts fills the "Shortcuts" group from dsToolbarShortcut, and
' SaveToolbarShortcuts reads that same group back into the dataset's first table before writing it
' out. SetBackgroundImage sets m_BackgroundImage, which ResizeBackgroundImage then stretches over
' the client area right of vlbMainToolbar, so a resize only draws once the image is loaded.
' UploadFilesToDealerToolbox and GetListOfFilesFromDealerToolbox build their web-service
' credentials the same way from WS_Acct, WS_SLT and the OEM name. InitializeLicenseOptions fills
' dicCustomerLicense with one entry per product type.
Imports System.Collections.Specialized
Imports System.Drawing.Drawing2D
Imports System.IO
Imports ECM_Objects
Imports ECM_Toolbox.Globals
Imports vbAccelerator.Components.ListBarControl

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The UTF-8 bytes of this constant are the third argument of every pwd hash in this file. The
    ''' pwd therefore depends only on WS_Acct and this value, never on the OEM, so changing it
    ''' changes the password sent by both upload and list calls.
    ''' </summary>
    Private Const WS_SLT As String = "FentaFen"


    ''' <summary>
    ''' Builds the "My Shortcuts" group in vlbMainToolbar from the dataset table
    ''' "ECMToolbarShortcut". If that table is missing, the user is warned and an empty table with
    ''' the same columns is created and added to the dataset. The group is added with key
    ''' "Shortcuts" whether or not there are rows, because SaveToolbarShortcuts looks the group up
    ''' by that key.
    ''' </summary>
    Private Sub LoadToolbarShortcuts()
        dtShortcuts = New DataTable

        ' The dataset is filled from storage only while the flag is False, so later calls reuse
        ' what is already in memory.
        If ToolbarDatasetLoaded = False Then
            Call LoadToolbarShortcutsIntoDataset()
        End If

        ' Looking a table up by a name that is not in the collection returns Nothing instead of
        ' throwing, which is what the check below relies on.
        dtShortcuts = dsToolbarShortcut.Tables("ECMToolbarShortcut")

        If dtShortcuts Is Nothing Then
            MsgBox("Error loading custom shortcuts.", MsgBoxStyle.OkOnly, "Shortcut Loading Error")

            dtShortcuts = New DataTable
            dtShortcuts.Columns.Add("Caption")
            ' IconIndex is typed as Int32 so the CInt read in the item loop matches the stored
            ' type.
            dtShortcuts.Columns.Add("IconIndex").DataType = System.Type.GetType("System.Int32")
            dtShortcuts.Columns.Add("Tooltip")
            dtShortcuts.Columns.Add("Tag")
            ' Key is both unique and the primary key, so adding a second row with the same Key
            ' raises a constraint error instead of creating two items with one key.
            dtShortcuts.Columns.Add("Key").Unique = True
            dtShortcuts.TableName = "ECMToolbarShortcut"
            dtShortcuts.PrimaryKey = New DataColumn() {dtShortcuts.Columns("Key")}
            ' Adding the fallback table to the dataset matters for saving: when the dataset was
            ' empty, this table becomes Tables(0), and SaveToolbarShortcuts only writes when
            ' Tables.Count > 0.
            dsToolbarShortcut.Tables.Add(dtShortcuts)
        End If

        If dtShortcuts.Rows.Count > 0 Then

            ' The array starts with one placeholder item and is then resized to the row count. For
            ' example, 3 rows give indices 0 to 2, and the loop overwrites the placeholder at
            ' index 0. The Count > 0 check above keeps the upper bound at 0 or more.
            Dim myArray() As VSNetListBarItem = New VSNetListBarItem() {New VSNetListBarItem("", 10)}

            ReDim Preserve myArray(0 To dtShortcuts.Rows.Count - 1)

            Dim intElement As Integer = 0

            For Each Row As DataRow In dtShortcuts.Rows
                ' Caption, Tooltip and Key go through CStr and IconIndex through CInt, so each row
                ' needs non-null values in these columns. A DBNull there makes the conversion
                ' throw. Tag is passed through as an object without conversion.
                myArray(intElement) = New VSNetListBarItem(CStr(Row("Caption")), CInt(Row("IconIndex")), CStr(Row("Tooltip")), Row("Tag"), CStr(Row("Key")))
                intElement = intElement + 1
            Next

            Dim myGroup As New VSNetListBarGroup("My Shortcuts", myArray)
            ' This key is the one SaveToolbarShortcuts uses to find the group, so it must stay
            ' "Shortcuts".
            myGroup.Key = "Shortcuts"
            vlbMainToolbar.Groups.Add(myGroup)
        Else
            ' An empty group is still created with the same key, so shortcuts the user adds later
            ' can be found and saved.
            Dim myGroup As New VSNetListBarGroup("My Shortcuts")
            myGroup.Key = "Shortcuts"
            vlbMainToolbar.Groups.Add(myGroup)

        End If
    End Sub

    ''' <summary>
    ''' Rewrites the dataset's first table from the items of the "Shortcuts" toolbar group, in
    ''' display order, and then writes it to XML. dtShortcuts is replaced by a scratch table with
    ''' untyped columns that serves only to build rows. Each row is then copied into Tables(0) with
    ''' ImportRow. Tables(0) is assumed to be the shortcut table.
    ''' </summary>
    Private Sub SaveToolbarShortcuts()

        dtShortcuts = New DataTable
        dtShortcuts.Columns.Add("Caption")
        dtShortcuts.Columns.Add("IconIndex")
        dtShortcuts.Columns.Add("Tooltip")
        dtShortcuts.Columns.Add("Tag")
        dtShortcuts.Columns.Add("Key")

        ' With no table in the dataset nothing is cleared or saved.
        If dsToolbarShortcut.Tables.Count > 0 Then
            ' Changes are accepted first, and then BeginLoadData suspends notifications, index
            ' upkeep and constraint checks while the table is emptied and refilled. Constraints
            ' such as a unique Key are checked again when EndLoadData runs, so duplicate keys
            ' surface there.
            dsToolbarShortcut.Tables(0).AcceptChanges()
            dsToolbarShortcut.Tables(0).BeginLoadData()
            dsToolbarShortcut.Tables(0).Clear()
            ' If the toolbar has no groups, the table has already been cleared but EndLoadData is
            ' not called and nothing is written to XML.
            If vlbMainToolbar.Groups.Count >= 1 Then

                ' The group is fetched by its "Shortcuts" key, not by position, so other groups in
                ' the toolbar are never saved here.
                For Each FlatItem As ListBarItem In (CType(vlbMainToolbar.Groups("Shortcuts"), ListBarGroup)).Items
                    Dim dRow As DataRow = dtShortcuts.NewRow
                    dRow.Item("Caption") = FlatItem.Caption
                    dRow.Item("IconIndex") = FlatItem.IconIndex
                    dRow.Item("Tooltip") = FlatItem.ToolTipText
                    dRow.Item("Tag") = FlatItem.Tag
                    dRow.Item("Key") = FlatItem.Key
                    dtShortcuts.Rows.Add(dRow)
                    ' ImportRow copies the row's values into the dataset table. Adding the row to
                    ' the scratch table first means the imported copy comes from a row that
                    ' already belongs to a table.
                    dsToolbarShortcut.Tables(0).ImportRow(dRow)
                Next FlatItem
                dsToolbarShortcut.Tables(0).EndLoadData()
                ' The XML is written only after EndLoadData has restored the table's normal state
                ' and checked its constraints.
                Call SaveToolbarShortcutsIntoXML()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Stretches m_BackgroundImage to the part of the client area beside the toolbar and makes the
    ''' result the form background. For a 1000×700 client area and a 150-pixel toolbar, the new
    ''' bitmap is 850×700. The aspect ratio is not kept, because DrawImage fills the whole target
    ''' rectangle.
    ''' </summary>
    Private Sub ResizeBackgroundImage()
        Dim bmpResized As Bitmap

        ' A client area no wider than the toolbar would give a zero or negative bitmap width,
        ' which Bitmap rejects. The same is true of a zero height, for example while the form is
        ' minimized. Both cases return without changing the background.
        If Me.ClientSize.Width > vlbMainToolbar.Width AndAlso Not (m_BackgroundImage Is Nothing) Then
            If Me.ClientSize.Height > 0 Then
                ' The 24-bit RGB format has no alpha channel, so the stretched background is fully
                ' opaque.
                bmpResized = New Bitmap(Me.ClientSize.Width - vlbMainToolbar.Width, Me.ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)

                Dim g As Graphics

                g = Graphics.FromImage(bmpResized)
                ' Bicubic interpolation gives smoother scaling when the source size differs
                ' greatly from the window size.
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(m_BackgroundImage, 0, 0, bmpResized.Width, bmpResized.Height)

                ' The previous background and the Graphics are released below. The new bitmap
                ' stays in use as the form background.
                Dim oldImage As Image = Me.BackgroundImage
                Me.BackgroundImage = bmpResized
                ' The previous background is disposed unless it is the source image itself.
                ' Disposing m_BackgroundImage would make every later resize fail to draw.
                If oldImage IsNot Nothing AndAlso oldImage IsNot m_BackgroundImage Then oldImage.Dispose()

                ' The Graphics is disposed only after drawing is done. The bitmap it drew on stays
                ' alive as the form background.
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the configured background file into m_BackgroundImage. The "graphics" subfolder under
    ''' the startup folder is tried first, then the startup folder itself. An empty name leaves
    ''' m_BackgroundImage unchanged. If the file is in neither place, Image.FromFile throws for the
    ''' fallback path.
    ''' </summary>
    Private Sub SetBackgroundImage()
        Dim qualifiedImage As String = Me.ImageFileName()
        If qualifiedImage <> "" Then
            ' Path.Combine: Image.FromFile takes no backslash separators under Mono.
            If System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "graphics", qualifiedImage)) Then
                m_BackgroundImage = Image.FromFile(System.IO.Path.Combine(Application.StartupPath, "graphics", qualifiedImage))
            Else
                m_BackgroundImage = Image.FromFile(System.IO.Path.Combine(Application.StartupPath, qualifiedImage))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the Image_BG setting unchanged. An empty value makes SetBackgroundImage skip
    ''' loading.
    ''' </summary>
    Private Function ImageFileName() As String

        Return Image_BG

    End Function

#Region "Properties"

    ''' <summary>
    ''' Picks the support address from the first matching group of validity flags, in the order
    ''' written. For example, if both Valid_X13 and Valid_WD are set, the first branch wins and the
    ''' ECM address is returned. With no flag set, the ECM address is also the default. Because Or
    ''' does not short-circuit, every flag in a condition is evaluated.
    ''' </summary>
    Private Function DetermineEMailAddress() As String
        Dim supportEmail As String
        If (Valid_3_0 Or Valid_59_H Or Valid_X13 Or Valid_Xterior) Then
            supportEmail = Globals.Settings.ECM_SUPPORT_EMAIL_ADDRESS
        ElseIf (Valid_CR59_ICE Or Valid_CR142_Lorrovex Or Valid_CR142_ICE Or Valid_CR59_Lorrovex) Then
            supportEmail = Globals.Settings.ECMCR_SUPPORT_EMAIL_ADDRESS
        ElseIf (Valid_WD) Then
            supportEmail = Globals.Settings.LEISURE_SUPPORT_EMAIL_ADDRESS
        Else
            supportEmail = Globals.Settings.ECM_SUPPORT_EMAIL_ADDRESS
        End If

        Return supportEmail
    End Function
#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies each product type's schema version from Globals.App into the compiler's SchemaVersion
    ''' table. UNKNOWN is assigned before the loop. It is assigned again inside the loop, since
    ''' GetValues returns every enum member, but with the same value.
    ''' </summary>
    Private Sub SetSchemaVersions()
        ECM_Objects.ECM_ModelFileCompiler.SchemaVersion(UserMemory.ProductTypes.UNKNOWN) = Globals.App.SchemaVersion(UserMemory.ProductTypes.UNKNOWN)
        ' With the loop variable typed as String, each boxed enum value converts to its numeric
        ' text, and CInt turns that text back into the number used as the index.
        For Each productType As String In System.Enum.GetValues(GetType(UserMemory.ProductTypes))
            ECM_Objects.ECM_ModelFileCompiler.SchemaVersion(CInt(productType)) = Globals.App.SchemaVersion(CInt(productType))
        Next
    End Sub

    ''' <summary>
    ''' Uploads the distributor folder's files to the web service in two passes and returns the
    ''' result of the last upload made. If nothing is uploaded, it returns False. The first pass
    ''' loads each application file for the enabled products and sends the application object. The
    ''' second pass sends, as text, every file whose extension is one of the customer IDs. OEM is
    ''' ByRef, so the caller gets the last application's customer name, or Globals.App.CustomerName
    ''' if that was empty when the second pass needed it.
    ''' </summary>
    Private Function UploadFilesToDealerToolbox(ByRef OEM As String) As Boolean

        Dim WS As New ECM_Proxy.FileOperationsProxy
        Dim blnFileUploaded As Boolean = False

        Dim ECM_Apps As ECM_Application_Infos
        Dim ECMApp As New ECM_Application("")
        Dim ECMApp_Info As ECM_Application_Info
        Dim ECM_Compiler As New ECM_ModelFileCompiler
        Dim acct As String = String.Empty
        Dim pwd As String = String.Empty


        Dim fullFileName As String = String.Empty
        Dim fileName As String = String.Empty
        Dim FileExtensions As List(Of String) = New List(Of String)
        Dim strTextFileContents As String = String.Empty
        Dim enabledProducts As ECM_Objects.UserMemory.ProductTypes() = New ECM_Objects.UserMemory.ProductTypes() {}
        Dim dicAllowApplicationFuncAndProgFunc As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean) = GetAllowApplicationAndProgramFunctions()

        For Each product As UserMemory.ProductTypes In dicAllowApplicationFuncAndProgFunc.Keys
            ' A product is enabled when its application-and-program flag is True. X13 and EonC are
            ' always left out of the first pass, even when their flag is set.
            If dicAllowApplicationFuncAndProgFunc(product) AndAlso product <> UserMemory.ProductTypes.X13 AndAlso product <> UserMemory.ProductTypes.EonC Then
                ' Each ReDim sets the upper bound to the old length, so the array grows by one and
                ' the new slot is the last index. For example, from length 0, ReDim (0) gives
                ' length 1 and the product goes into index 0.
                ReDim Preserve enabledProducts(enabledProducts.Length)
                enabledProducts(enabledProducts.Length - 1) = product
            End If
        Next
        Dim DirInfo As New DirectoryInfo(Globals.Settings.DATA_DISTRIBUTOR_FILE_PATH)
        ' Only files with the application file type are handed to the enumeration below.
        ' FileExtensions is passed empty.
        Dim files() As FileInfo = DirInfo.GetFiles("*." & ECM_Application.AppFileType)

        ' process any 6.x application and profiles, upload them in 5.0 style file and map files
        ECM_Apps = ECM_Compiler.EnumerateECMApplications(Globals.Settings.DATA_DISTRIBUTOR_FILE_PATH, "", enabledProducts, files, FileExtensions)

        For Each app As ECM_Application_Info In ECM_Apps
            ECMApp = New ECM_Application("")
            ECMApp = ECM_Compiler.LoadApplication(app, "")
            OEM = ECMApp.Info.Customer
            ' The account hash is MD5 over WS_Acct followed by the upper-cased customer name, with
            ' the upper-cased name's bytes as the third argument. Upper-casing makes the same
            ' account come out for any casing of the name. The pwd line does not depend on the
            ' customer, so it is the same on every loop.
            acct = ComputeHash(WS_Acct & OEM.ToUpper, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM.ToUpper))
            pwd = ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(WS_SLT))

            ' The name sent with the application comes from the enumerated info, while the account
            ' hash above uses the loaded application's Info.Customer.
            blnFileUploaded = WS.LoadFile(WS_Acct, acct, pwd, app.Customer.ToUpper, ECMApp)
        Next

        ' process 5.x like files from app file directory and any related profile TSM etc
        fullFileName = String.Empty
        fileName = String.Empty
        strTextFileContents = String.Empty

        Dim customerIDs As StringCollection = Globals.App.RelatedCustomerIDS
        ' The own customer ID is added after the related IDs, so its files are sent last and
        ' usually give the returned result.
        customerIDs.Add(Globals.App.CustomerID)

        For Each CustID As String In customerIDs
            ' Files are matched by an extension equal to the customer ID. For example, ID "ABC"
            ' selects "*.ABC" in the distributor folder.
            Dim fileList() As FileInfo = DirInfo.GetFiles("*." & CustID)

            For Each info As FileInfo In fileList
                fullFileName = info.FullName
                fileName = info.Name
                strTextFileContents = FileUtility.File2Line(fullFileName, String.Empty)

                ' reset OEM name
                If OEM = String.Empty Then OEM = Globals.App.CustomerName

                acct = ComputeHash(WS_Acct & OEM.ToUpper, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM.ToUpper))
                pwd = ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(WS_SLT))

                'send to web service here 
                blnFileUploaded = WS.LoadFile(WS_Acct, acct, pwd, OEM.ToUpper, fileName, strTextFileContents)

            Next
        Next

        ' Earlier results are overwritten in both loops, so a failed upload followed by a
        ' successful one still returns True.
        Return blnFileUploaded
    End Function

    ''' <summary>
    ''' Asks the web service for the file list of one OEM and returns it, or an empty string when
    ''' GetFilesList returns False. Unlike the upload, OEM is hashed and sent as given, not
    ''' upper-cased. A caller must pass it in the same case the upload used for the account hash to
    ''' match.
    ''' </summary>
    Private Function GetListOfFilesFromDealerToolbox(ByVal OEM As String) As String

        Dim WS As New ECM_Proxy.FileOperationsProxy
        Dim FileList As String = String.Empty
        Dim acct = ComputeHash(WS_Acct & OEM, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM))
        Dim pwd As String = ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(WS_SLT))

        ' FileList is returned as it stands after the call, so the list comes from whatever
        ' GetFilesList puts into it.
        If WS.GetFilesList(WS_Acct, acct, pwd, OEM, FileList) Then
            Return FileList
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Fills dicCustomerLicense with one LicenseOptions per product type. Each flag either reads a
    ''' product-specific App setting or is fixed to False. Lookups must use these enum keys, not
    ''' ProductFriendlyName, because several keys and their settings carry different names, such as
    ''' Vectran19 reading the _42fr settings. Any property an entry does not set, such as
    ''' AllowPWMConstantSpeedFunctions everywhere except ThinkTank3, keeps the LicenseOptions
    ''' default.
    ''' </summary>
    Private Sub InitializeLicenseOptions()
        ' Group and macro functions are fixed to False for DEC Star, while the DEC Star EVRALIX
        ' entry below reads them from a setting.
        dicCustomerLicense.Add(UserMemory.ProductTypes.DEC_STAR, New LicenseOptions With {.ProductFriendlyName = "DEC Star",
                                                                                       .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_DEC_Star,
                                                                                       .AllowGroupAndMacroFunctions = False,
                                                                                       .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_DEC_Star,
                                                                                       .AllowPWMFunctions = App.AllowPWMFunctions_DEC_Star,
                                                                                       .AllowAirflowFunctions = App.AllowAirflowFunctions_DEC_Star,
                                                                                       .AllowProgramVSpd = False,
                                                                                       .AllowHiLimitOscillation = False,
                                                                                       .AllowHighSpeed = False,
                                                                                       .AllowPropFunctions = False,
                                                                                       .AllowEVRALIXFunctions = False})
        dicCustomerLicense.Add(UserMemory.ProductTypes.DEC_STAR_EVRALIX, New LicenseOptions With {.ProductFriendlyName = "DEC Star EVRALIX",
                                                                                           .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_DEC_Star_EVRALIX,
                                                                                           .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_DEC_Star_EVRALIX,
                                                                                           .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_DEC_Star_EVRALIX,
                                                                                           .AllowPWMFunctions = App.AllowPWMFunctions_DEC_Star_EVRALIX,
                                                                                           .AllowAirflowFunctions = App.AllowAirflowFunctions_DEC_Star_EVRALIX,
                                                                                           .AllowProgramVSpd = False,
                                                                                           .AllowHiLimitOscillation = False,
                                                                                           .AllowHighSpeed = False,
                                                                                           .AllowPropFunctions = False,
                                                                                           .AllowEVRALIXFunctions = False})
        ' This is the only entry whose AllowPropFunctions comes from a setting. Airflow stays
        ' False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR142R, New LicenseOptions With {.ProductFriendlyName = "ECM 142R",
                                                                                       .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_142R,
                                                                                       .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_142R,
                                                                                       .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_142R,
                                                                                       .AllowPWMFunctions = App.AllowPWMFunctions_142R,
                                                                                       .AllowAirflowFunctions = False,
                                                                                       .AllowProgramVSpd = False,
                                                                                       .AllowHiLimitOscillation = False,
                                                                                       .AllowHighSpeed = False,
                                                                                       .AllowPropFunctions = App.AllowPropFunctions_142R,
                                                                                       .AllowEVRALIXFunctions = False})
        ' This is the only entry that sets AllowPWMConstantSpeedFunctions.
        dicCustomerLicense.Add(UserMemory.ProductTypes.ThinkTank3, New LicenseOptions With {.ProductFriendlyName = "ThinkTank 3.0",
                                                                                          .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_3_0,
                                                                                          .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_3_0,
                                                                                          .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_3_0,
                                                                                          .AllowPWMFunctions = App.AllowPWMFunctions_3_0,
                                                                                          .AllowPWMConstantSpeedFunctions = App.AllowPWMConstantSpeedFunctions_3_0,
                                                                                          .AllowAirflowFunctions = App.AllowAirflowFunctions_3_0,
                                                                                          .AllowProgramVSpd = False,
                                                                                          .AllowHiLimitOscillation = False,
                                                                                          .AllowHighSpeed = False,
                                                                                          .AllowPropFunctions = False,
                                                                                          .AllowEVRALIXFunctions = False})
        ' The key is Vectran19, but the friendly name and all the settings used are the 42fr ones.
        dicCustomerLicense.Add(UserMemory.ProductTypes.Vectran19, New LicenseOptions With {.ProductFriendlyName = "ECM 42fr",
                                                                                          .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_42fr,
                                                                                          .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_42fr,
                                                                                          .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_42fr,
                                                                                          .AllowPWMFunctions = App.AllowPWMFunctions_42fr,
                                                                                          .AllowAirflowFunctions = App.AllowAirflowFunctions_42fr,
                                                                                          .AllowProgramVSpd = False,
                                                                                          .AllowHiLimitOscillation = False,
                                                                                          .AllowHighSpeed = False,
                                                                                          .AllowPropFunctions = False,
                                                                                          .AllowEVRALIXFunctions = False})
        ' This is the only entry whose HiLimitOscillation and HighSpeed flags come from settings.
        ' Group and macro functions stay False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.Edge, New LicenseOptions With {.ProductFriendlyName = "Eon",
                                                                                     .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_5_0,
                                                                                     .AllowGroupAndMacroFunctions = False,
                                                                                     .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_5_0,
                                                                                     .AllowPWMFunctions = App.AllowPWMFunctions_5_0,
                                                                                     .AllowAirflowFunctions = App.AllowAirflowFunctions_5_0,
                                                                                     .AllowProgramVSpd = False,
                                                                                     .AllowHiLimitOscillation = App.AllowHiLimitOscillation_5P0,
                                                                                     .AllowHighSpeed = App.AllowHighSpeed_5_0,
                                                                                     .AllowPropFunctions = False,
                                                                                     .AllowEVRALIXFunctions = False})
        ' Eon Lite reads the MPT_35 settings.
        dicCustomerLicense.Add(UserMemory.ProductTypes.EONLite, New LicenseOptions With {.ProductFriendlyName = "Eon Lite",
                                                                                        .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_MPT_35,
                                                                                        .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_MPT_35,
                                                                                        .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_MPT_35,
                                                                                        .AllowPWMFunctions = App.AllowPWMFunctions_MPT_35,
                                                                                        .AllowAirflowFunctions = App.AllowAirflowFunctions_MPT_35,
                                                                                        .AllowProgramVSpd = False,
                                                                                        .AllowHiLimitOscillation = False,
                                                                                        .AllowHighSpeed = False,
                                                                                        .AllowPropFunctions = False,
                                                                                        .AllowEVRALIXFunctions = False})
        ' The CR59_3_0 key reads the _59_H settings.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR59_3_0, New LicenseOptions With {.ProductFriendlyName = "ThinkTank 59",
                                                                                         .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_59_H,
                                                                                         .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_59_H,
                                                                                         .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_59_H,
                                                                                         .AllowPWMFunctions = App.AllowPWMFunctions_59_H,
                                                                                         .AllowAirflowFunctions = App.AllowAirflowFunctions_59_H,
                                                                                         .AllowProgramVSpd = False,
                                                                                         .AllowHiLimitOscillation = False,
                                                                                         .AllowHighSpeed = False,
                                                                                         .AllowPropFunctions = False,
                                                                                         .AllowEVRALIXFunctions = False})
        ' Only the application-and-program and virtual-development flags come from settings here.
        ' Every other flag is False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR142_LORROVEX, New LicenseOptions With {.ProductFriendlyName = "LORROVEX 142",
                                                                                             .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_CR142_Lorrovex,
                                                                                             .AllowGroupAndMacroFunctions = False,
                                                                                             .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_CR142_Lorrovex,
                                                                                             .AllowPWMFunctions = False,
                                                                                             .AllowAirflowFunctions = False,
                                                                                             .AllowProgramVSpd = False,
                                                                                             .AllowHiLimitOscillation = False,
                                                                                             .AllowHighSpeed = False,
                                                                                             .AllowPropFunctions = False,
                                                                                             .AllowEVRALIXFunctions = False})
        ' The PWM setting name ends in _CR142_Ice. VB identifiers ignore case, so it refers to the
        ' same name style as the other _CR142_ICE settings.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR142_ICE, New LicenseOptions With {.ProductFriendlyName = "ICE 142",
                                                                                          .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_CR142_ICE,
                                                                                          .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_CR142_ICE,
                                                                                          .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_CR142_ICE,
                                                                                          .AllowPWMFunctions = App.AllowPWMFunctions_CR142_Ice,
                                                                                          .AllowAirflowFunctions = False,
                                                                                          .AllowProgramVSpd = False,
                                                                                          .AllowHiLimitOscillation = False,
                                                                                          .AllowHighSpeed = False,
                                                                                          .AllowPropFunctions = False,
                                                                                          .AllowEVRALIXFunctions = False})
        ' Like the LORROVEX 142 entry, only application-and-program and virtual-development
        ' functions can be enabled.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR59_LORROVEX, New LicenseOptions With {.ProductFriendlyName = "LORROVEX 59",
                                                                                            .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_CR59_Lorrovex,
                                                                                            .AllowGroupAndMacroFunctions = False,
                                                                                            .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_CR59_Lorrovex,
                                                                                            .AllowPWMFunctions = False,
                                                                                            .AllowAirflowFunctions = False,
                                                                                            .AllowProgramVSpd = False,
                                                                                            .AllowHiLimitOscillation = False,
                                                                                            .AllowHighSpeed = False,
                                                                                            .AllowPropFunctions = False,
                                                                                            .AllowEVRALIXFunctions = False})
        ' The key is CR59, but the friendly name and settings are the ICE 59 ones.
        dicCustomerLicense.Add(UserMemory.ProductTypes.CR59, New LicenseOptions With {.ProductFriendlyName = "ICE 59",
                                                                                     .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_CR59_ICE,
                                                                                     .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_CR59_ICE,
                                                                                     .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_CR59_ICE,
                                                                                     .AllowPWMFunctions = App.AllowPWMFunctions_CR59_ICE,
                                                                                     .AllowAirflowFunctions = App.AllowAirflowFunctions_CR59_ICE,
                                                                                     .AllowProgramVSpd = False,
                                                                                     .AllowHiLimitOscillation = False,
                                                                                     .AllowHighSpeed = False,
                                                                                     .AllowPropFunctions = False,
                                                                                     .AllowEVRALIXFunctions = False})
        ' This is the only product whose EVRALIX functions come from a setting.
        dicCustomerLicense.Add(UserMemory.ProductTypes.SpaECM, New LicenseOptions With {.ProductFriendlyName = "imPulse",
                                                                                       .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_SpaECM,
                                                                                       .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_SpaECM,
                                                                                       .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_SpaECM,
                                                                                       .AllowPWMFunctions = False,
                                                                                       .AllowAirflowFunctions = False,
                                                                                       .AllowProgramVSpd = False,
                                                                                       .AllowHiLimitOscillation = False,
                                                                                       .AllowHighSpeed = False,
                                                                                       .AllowPropFunctions = False,
                                                                                       .AllowEVRALIXFunctions = App.AllowEVRALIXSpaFunctions_SpaECM})

        ' Endura and the entries after it, except Leapfrog, FENVOVEL and EonC, take ProgramVSpd
        ' from a setting. Earlier entries fix it to False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.Endura, New LicenseOptions With {.ProductFriendlyName = "endura",
                                                                                        .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_Endura,
                                                                                        .AllowGroupAndMacroFunctions = False,
                                                                                        .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_Endura,
                                                                                        .AllowPWMFunctions = App.AllowPWMFunctions_Endura,
                                                                                        .AllowAirflowFunctions = False,
                                                                                        .AllowProgramVSpd = App.AllowProgramVSpd_Endura,
                                                                                        .AllowHiLimitOscillation = False,
                                                                                        .AllowHighSpeed = False,
                                                                                        .AllowPropFunctions = False,
                                                                                        .AllowEVRALIXFunctions = False})
        ' endura Pro matches endura except that it reads the _Endura_Pro settings.
        dicCustomerLicense.Add(UserMemory.ProductTypes.EnduraPro, New LicenseOptions With {.ProductFriendlyName = "endura Pro",
                                                                                           .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_Endura_Pro,
                                                                                           .AllowGroupAndMacroFunctions = False,
                                                                                           .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_Endura_Pro,
                                                                                           .AllowPWMFunctions = App.AllowPWMFunctions_Endura_Pro,
                                                                                           .AllowAirflowFunctions = False,
                                                                                           .AllowProgramVSpd = App.AllowProgramVSpd_Endura_Pro,
                                                                                           .AllowHiLimitOscillation = False,
                                                                                           .AllowHighSpeed = False,
                                                                                           .AllowPropFunctions = False,
                                                                                           .AllowEVRALIXFunctions = False})
        ' The EnduraOne key reads the MPT_28 settings, including ProgramVSpd.
        dicCustomerLicense.Add(UserMemory.ProductTypes.EnduraOne, New LicenseOptions With {.ProductFriendlyName = "endura One",
                                                                                             .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_MPT_28,
                                                                                             .AllowGroupAndMacroFunctions = False,
                                                                                             .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_MPT_28,
                                                                                             .AllowPWMFunctions = App.AllowPWMFunctions_MPT_28,
                                                                                             .AllowAirflowFunctions = False,
                                                                                             .AllowProgramVSpd = App.AllowProgramVSpd_MPT_28,
                                                                                             .AllowHiLimitOscillation = False,
                                                                                             .AllowHighSpeed = False,
                                                                                             .AllowPropFunctions = False,
                                                                                             .AllowEVRALIXFunctions = False})
        ' PIKA reads the MPT_29 settings and, unlike the endura entries, also takes airflow from a
        ' setting.
        dicCustomerLicense.Add(UserMemory.ProductTypes.PIKA, New LicenseOptions With {.ProductFriendlyName = "PIKA",
                                                                                     .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_MPT_29,
                                                                                     .AllowGroupAndMacroFunctions = False,
                                                                                     .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_MPT_29,
                                                                                     .AllowPWMFunctions = App.AllowPWMFunctions_MPT_29,
                                                                                     .AllowAirflowFunctions = App.AllowAirflowFunctions_MPT_29,
                                                                                     .AllowProgramVSpd = App.AllowProgramVSpd_MPT_29,
                                                                                     .AllowHiLimitOscillation = False,
                                                                                     .AllowHighSpeed = False,
                                                                                     .AllowPropFunctions = False,
                                                                                     .AllowEVRALIXFunctions = False})
        ' The key PRP4600HpnAmpMPT is labelled Leapfrog. Only application-and-program functions
        ' come from a setting, and even virtual development is fixed to False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.PRP4600HpnAmpMPT, New LicenseOptions With {.ProductFriendlyName = "Leapfrog",
                                                                                                   .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_Leapfrog,
                                                                                                   .AllowGroupAndMacroFunctions = False,
                                                                                                   .AllowVirtualDevUnit = False,
                                                                                                   .AllowPWMFunctions = False,
                                                                                                   .AllowAirflowFunctions = False,
                                                                                                   .AllowProgramVSpd = False,
                                                                                                   .AllowHiLimitOscillation = False,
                                                                                                   .AllowHighSpeed = False,
                                                                                                   .AllowPropFunctions = False,
                                                                                                   .AllowEVRALIXFunctions = False})
        ' FENVOVEL takes group and macro functions from a setting but fixes ProgramVSpd to False.
        dicCustomerLicense.Add(UserMemory.ProductTypes.FENVOVEL, New LicenseOptions With {.ProductFriendlyName = "FENVOVEL",
                                                                                     .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_FENVOVEL,
                                                                                     .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_FENVOVEL,
                                                                                     .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_FENVOVEL,
                                                                                     .AllowPWMFunctions = App.AllowPWMFunctions_FENVOVEL,
                                                                                     .AllowAirflowFunctions = App.AllowAirflowFunctions_FENVOVEL,
                                                                                     .AllowProgramVSpd = False,
                                                                                     .AllowHiLimitOscillation = False,
                                                                                     .AllowHighSpeed = False,
                                                                                     .AllowPropFunctions = False,
                                                                                     .AllowEVRALIXFunctions = False})
        ' The setting names mix SyMAX and SyMax. VB identifiers ignore case, so both refer to i56
        ' settings whatever their casing.
        dicCustomerLicense.Add(UserMemory.ProductTypes.Symax_i56, New LicenseOptions With {.ProductFriendlyName = "SyMax i56",
                                                                                           .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_SyMAX_i56,
                                                                                           .AllowGroupAndMacroFunctions = False,
                                                                                           .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_SyMax_i56,
                                                                                           .AllowPWMFunctions = App.AllowPWMFunctions_SyMAX_i56,
                                                                                           .AllowAirflowFunctions = False,
                                                                                           .AllowProgramVSpd = App.AllowProgramVSpd_SyMAX_i56,
                                                                                           .AllowHiLimitOscillation = False,
                                                                                           .AllowHighSpeed = False,
                                                                                           .AllowPropFunctions = False,
                                                                                           .AllowEVRALIXFunctions = False})
        ' X13 gets an entry here even though the first upload pass in this file skips X13
        ' products.
        dicCustomerLicense.Add(UserMemory.ProductTypes.X13, New LicenseOptions With {.ProductFriendlyName = "ECM X13",
                                                                                     .AllowApplicationAndProgramFunctions = App.AllowApplicationAndProgramFunctions_X13,
                                                                                     .AllowGroupAndMacroFunctions = False,
                                                                                     .AllowVirtualDevUnit = App.AllowVirtualDevelopmentFunctions_X13,
                                                                                     .AllowPWMFunctions = App.AllowPWMFunctions_X13,
                                                                                     .AllowAirflowFunctions = False,
                                                                                     .AllowProgramVSpd = App.AllowProgramVSpd_X13,
                                                                                     .AllowHiLimitOscillation = False,
                                                                                     .AllowHighSpeed = False,
                                                                                     .AllowPropFunctions = False,
                                                                                     .AllowEVRALIXFunctions = False})

        ' Application and program functions are fixed to False for EonC, so only group and macro
        ' and airflow functions can be enabled, and both come from settings.
        dicCustomerLicense.Add(UserMemory.ProductTypes.Eon_C, New LicenseOptions With {.ProductFriendlyName = "EonC",
                                                                                         .AllowApplicationAndProgramFunctions = False,
                                                                                         .AllowGroupAndMacroFunctions = App.AllowGroupAndMacroFunctions_EON_C,
                                                                                         .AllowVirtualDevUnit = False,
                                                                                         .AllowPWMFunctions = False,
                                                                                         .AllowAirflowFunctions = App.AllowAirflowFunctions_EON_C,
                                                                                         .AllowProgramVSpd = False,
                                                                                         .AllowHiLimitOscillation = False,
                                                                                         .AllowHighSpeed = False,
                                                                                         .AllowPropFunctions = False,
                                                                                         .AllowEVRALIXFunctions = False})


    End Sub

#End Region

#Region "Menu Item Events"

    ''' <summary>
    ''' Lines up the icons of minimized MDI child windows along the bottom of the parent area.
    ''' </summary>
    Private Sub mnuWindowArrangeIcons_Click(sender As Object, e As EventArgs) Handles mnuWindowArrangeIcons.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

#End Region

End Class
