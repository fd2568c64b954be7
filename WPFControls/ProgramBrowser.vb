Imports ECM_Objects
Imports ECM_Toolbox_Application

''' <summary>
''' Tree of the programs in the data folder: motor product type, then application, then program.
''' SetValidMotorTypes fills it with the types given that MotorTypesAll knows; a double click on a
''' program raises ProgramDoubleClick.
''' </summary>
Public Class ProgramBrowser
    Inherits UserControl

    ''' <summary>
    ''' Built in code and set as the whole Content in the constructor. Each node's Tag holds the
    ''' object it shows: a product type, an ECM_Application_Info, or an ECM_Model_Info.
    ''' </summary>
    Private WithEvents tvPrograms As New TreeView
    ''' <summary>
    ''' Cache for SelectedApp. It is replaced only when the selected application's FileSpec differs
    ''' from the cached one.
    ''' </summary>
    Private _selectedApp As ECM_Application

    Public Event ProgramDoubleClick()

    Public Sub New()
        Content = tvPrograms
    End Sub

    Public Property App As ECMApplication
    Public Property MotorTypesAll As MotorProductTypes

    ''' <summary>
    ''' Rebuilds the tree from scratch on each call. Type nodes follow the order of validTypes.
    ''' </summary>
    Sub SetValidMotorTypes(ByVal validTypes As List(Of UserMemory.ProductTypes))
        Dim compiler As New ECM_ModelFileCompiler
        tvPrograms.Items.Clear()
        For Each type As UserMemory.ProductTypes In validTypes
            ' Types that MotorTypesAll does not contain are skipped, so they get no node.
            If MotorTypesAll.ContainsKey(type) Then
                Dim typeNode As New TreeViewItem With {.Header = MotorTypesAll(type), .Tag = MotorTypesAll(type)}
                ' Applications are listed for this one type only, from the folder in the
                ' DATA_FILE_PATH setting. Each one becomes a node whose children are its programs.
                For Each appInfo As ECM_Application_Info In compiler.EnumerateECMApplications(CStr(ECMApplication.Settings("DATA_FILE_PATH")), String.Empty, {type})
                    Dim appNode As New TreeViewItem With {.Header = appInfo, .Tag = appInfo}
                    For Each pgmInfo As ECM_Model_Info In appInfo.ModelInfos
                        appNode.Items.Add(New TreeViewItem With {.Header = pgmInfo, .Tag = pgmInfo})
                    Next
                    typeNode.Items.Add(appNode)
                Next
                tvPrograms.Items.Add(typeNode)
            End If
        Next
    End Sub

    Public ReadOnly Property SelectedPgmInfo As ECM_Model_Info
        Get
            ' When a product type or application node is selected, TryCast yields Nothing. A
            ' result therefore means a program node is selected.
            If tvPrograms.SelectedItem Is Nothing Then Return Nothing
            Return TryCast(CType(tvPrograms.SelectedItem, TreeViewItem).Tag, ECM_Model_Info)
        End Get
    End Property

    ''' <summary>The application of the selected application or program.</summary>
    Public ReadOnly Property SelectedAppInfo As ECM_Application_Info
        Get
            Dim node As TreeViewItem = CType(tvPrograms.SelectedItem, TreeViewItem)
            ' A program node's parent is its application node. Stepping up once lets both levels
            ' resolve to the same application.
            If node IsNot Nothing AndAlso TypeOf node.Tag Is ECM_Model_Info Then node = CType(node.Parent, TreeViewItem)
            If node Is Nothing Then Return Nothing
            Return TryCast(node.Tag, ECM_Application_Info)
        End Get
    End Property

    ''' <summary>The selected application, loaded from its file once per selection.</summary>
    Public ReadOnly Property SelectedApp As ECM_Application
        Get
            If SelectedAppInfo Is Nothing Then Return Nothing
            ' The file is loaded only when the selection moves to a different FileSpec. Repeated
            ' reads for the same application reuse the loaded object.
            If _selectedApp Is Nothing OrElse _selectedApp.Info.FileSpec <> SelectedAppInfo.FileSpec Then
                _selectedApp = New ECM_ModelFileCompiler().LoadApplication(SelectedAppInfo, "")
            End If
            Return _selectedApp
        End Get
    End Property

    Public ReadOnly Property SelectedPgm As ECM_Model
        Get
            If SelectedPgmInfo Is Nothing Then Return Nothing
            ' Matches by MdlName and returns the first model whose name equals the selected
            ' program's.
            Return SelectedApp.Models.Find(Function(m) m.MdlName = SelectedPgmInfo.MdlName)
        End Get
    End Property

    Private Sub tvPrograms_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles tvPrograms.MouseDoubleClick
        ' Double clicks on type or application nodes raise nothing.
        If SelectedPgmInfo IsNot Nothing Then RaiseEvent ProgramDoubleClick()
    End Sub
End Class
