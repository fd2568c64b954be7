Imports System.Windows.Forms
Imports ECMHelp.ZALVOLOR.Airflow

Public Class HelpTests
    ''' <summary>
    ''' Each test gets its own new folder under the temp path, so saved help files from other tests
    ''' never mix in.
    ''' </summary>
    Private Shared Function TempFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ecmhelp_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' A RichTextBox turns plain text into its RTF form; the box is disposed once the string is
    ''' read.
    ''' </summary>
    Private Shared Function Rtf(text As String) As String
        Using box As New RichTextBox With {.Text = text}
            Return box.Rtf
        End Using
    End Function

    <Fact>
    Public Sub AFieldsCustomHelpIsSavedAndReadBack()
        Dim dir As String = TempFolder()
        Dim help As New HelpCustomCollection
        help.Add(New HelpCustom With {.HelpID = "SessionMaxAirflowControl", .HelpCustomText = Rtf("Maximum airflow of the blower")})
        Dim fm As New HelpFileManager

        fm.SaveCustomHelp(help, dir)
        Dim back As HelpCustomCollection = fm.LoadCustomHelp(dir)

        ' The custom help is stored in the folder under the fixed name ECM_CustomHelp.dat.
        Assert.True(File.Exists(Path.Combine(dir, "ECM_CustomHelp.dat")))
        Assert.Equal(1, back.Count)
        Assert.Equal("SessionMaxAirflowControl", back(0).HelpID)
        ' The RTF strings must match exactly, not just their visible text.
        Assert.Equal(help(0).HelpCustomText, back(0).HelpCustomText)
    End Sub

    <Fact>
    Public Sub APopupFieldShowsItsHelpWhenItTakesFocus()
        Dim dir As String = TempFolder()
        Dim help As New HelpCustomCollection
        help.Add(New HelpCustom With {.HelpID = "SessionNameControl", .HelpCustomText = Rtf("Name of the session")})
        Call New HelpFileManager().SaveCustomHelp(help, dir)

        Using frm As New Form
            Dim other As New TextBox, field As New TextBox With {.Top = 30}
            ' CustomHelpPath points the viewer at the folder where the custom help was just saved.
            Dim hv As New HelpViewer With {.Top = 60, .CustomHelpPath = dir}
            frm.Controls.AddRange(New Control() {other, field, hv})
            hv.SetHelpID(field, "SessionNameControl")
            ' The field is marked for popup help, so it should show its help when it gains focus.
            hv.SetHelpType(field, HelpTypes.Popup)
            frm.Show()
            Application.DoEvents()
            ' Focus is set only after the form is shown and its messages have run, and the second
            ' DoEvents lets the focus handling fill the help box.
            field.Focus()
            Application.DoEvents()
            ' The viewer's private rtfHelp box is found by name, and its plain text is checked.
            Dim shown As RichTextBox = ConfigurationTests.Find(Of RichTextBox)(hv, "rtfHelp")
            Assert.Contains("Name of the session", shown.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ASessionFieldShowsTheStandardHelpWhereTheSettingPoints()
        Dim dir As String = TempFolder()
        Dim help As New HelpStandardCollection
        help.Add(New HelpStandard With {.HelpID = "SessionNameControl", .HelpText = Rtf("Name of the blower's session")})
        Call New HelpFileManager().SaveStandardHelp(help, dir)
        ' The help folder is set in the settings before NewSession builds the main form and its
        ' session window.
        ECM_Toolbox.My.MySettings.Default.AIRFLOW_STANDARD_HELP_DATA_FILE_PATH = dir
        Using f As ECM_Toolbox.frmMain = AirflowFormTests.NewSession("Blower 11")
            ECM_Toolbox.Globals.Settings.AIRFLOW_STANDARD_HELP_DATA_FILE_PATH = ""
            Dim af As Form = f.ActiveMdiChild
            ' The session tab, then its name field, as the user clicks them.
            ProgramTests.Ctl(Of TabControl)(af, "tabSession").SelectedTab = ProgramTests.Ctl(Of TabPage)(af, "SessionInfo")
            ' The session tab is selected first, then the name field takes focus, and DoEvents
            ' lets the viewer react before its text is read.
            ProgramTests.Ctl(Of TextBox)(af, "txtName").Focus()
            Application.DoEvents()
            ' HelpViewer1 is the session window's help viewer, and its rtfHelp box must show the
            ' saved standard help text.
            Dim shown As RichTextBox = ConfigurationTests.Find(Of RichTextBox)(ProgramTests.Ctl(Of HelpViewer)(af, "HelpViewer1"), "rtfHelp")
            Assert.Contains("Name of the blower's session", shown.Text)
        End Using
    End Sub
End Class
