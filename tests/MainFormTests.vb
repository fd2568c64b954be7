Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports ECM_Toolbox
Imports ECM_Toolbox_Application

' frmMain behind its licence checks: the form is made without its constructor (which would
' check the licence and end), and the application object is the test's own.
Public Class MainFormTests
    ''' <summary>The program's application object with the licence flags a test grants it.</summary>
    Friend Shared Function NewApp(ParamArray allowed() As String) As ECMApplication
        ECMApplication.Settings = ECM_Toolbox.My.MySettings.Default
        Dim app As New ECMApplication()
        For Each flag As String In allowed
            GetType(ECMApplication).GetField("_" & flag, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(app, True)
        Next
        Globals.App = app
        Return app
    End Function

    ''' <summary>frmMain with its designer's controls, as its constructor leaves it before the licence checks.</summary>
    Friend Shared Function NewMainForm() As frmMain
        ' The program reads its data files beside itself; under the test host that is the host's folder.
        For Each file As String In {"ECMToolbarShortcutData.xml", "MotorTypeList.xml", Path.Combine("graphics", "ECM Background.jpg")}
            Dim target As String = Path.Combine(Application.StartupPath, file)
            If Not System.IO.File.Exists(target) Then
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                System.IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), target)
            End If
        Next
        Dim f As frmMain = CType(FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(f, Nothing)
        GetType(frmMain).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        Globals.MainForm = f
        ' As the startup form it is also the My.Forms instance (the report viewer opens in it).
        Dim forms As Object = GetType(frmMain).Assembly.GetType("ECM_Toolbox.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        forms.GetType().GetField("m_frmMain").SetValue(forms, f)
        Return f
    End Function

    Friend Shared Sub Run(ByVal target As Object, ByVal method As String, ParamArray args() As Object)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Sub

    <Fact>
    Public Sub FeaturesFollowTheLicenceFlags()
        NewApp("AllowAirflowFunctions", "AllowGroupAndMacroFunctions")
        Using f As frmMain = NewMainForm()
            Run(f, "LoadFeatures")
            Dim bar As vbAccelerator.Components.ListBarControl.ListBar = ProgramTests.Ctl(Of vbAccelerator.Components.ListBarControl.ListBar)(f, "vlbMainToolbar")
            Dim keys As List(Of String) = bar.Groups.Cast(Of vbAccelerator.Components.ListBarControl.ListBarGroup)().Select(Function(g) g.Key).ToList()
            Assert.Equal(New String() {"Airflow", "Grps/Macs", "Tools", "Shortcuts"}, keys.ToArray())
            Assert.True(ProgramTests.Ctl(Of MenuItem)(f, "mnuFileAirflow").Visible)
            Assert.True(ProgramTests.Ctl(Of MenuItem)(f, "mnuFileGroup").Visible)
            Assert.False(ProgramTests.Ctl(Of MenuItem)(f, "mnuFileAppPgm").Visible)
        End Using
    End Sub
End Class
