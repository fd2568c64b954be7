Imports System.Reflection
Imports System.Windows.Forms
Imports ECM_Toolbox

' Tests of the program's own forms (003), run behind the licence checks: each builds what frmMain
' would have built after them.
Public Class ProgramTests
    ''' <summary>A control of a form, by its designer name (the fields are Friend to the program).</summary>
    Friend Shared Function Ctl(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner), T)
    End Function

    <Fact>
    Public Sub TheMacroGenerationDialogReturnsTheAnswersGiven()
        Using dlg As New dlg23ImportMacroGen("0")
            AddHandler dlg.Shown, Sub()
                                      Ctl(Of ComboBox)(dlg, "cboTstatMode").SelectedItem = "TwoStageHeatPump"
                                      Ctl(Of ComboBox)(dlg, "cboAdjustFactor").SelectedItem = "High"
                                      Ctl(Of ComboBox)(dlg, "cboTap").SelectedItem = "ProfileC"
                                      Ctl(Of TextBox)(dlg, "txtStage1Length").Text = "0.5"
                                      Ctl(Of Button)(dlg, "cmdOk").PerformClick()
                                  End Sub
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
            Assert.Equal(dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump, dlg.TstatMode)
            Assert.Equal(dlg23ImportMacroGen.AdjustFactorOptions.High, dlg.AdjustFactor)
            Assert.Equal(dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC, dlg.CoolingTap)
            Assert.Equal(0.5, dlg.Stage1Length)
        End Using
    End Sub
End Class
