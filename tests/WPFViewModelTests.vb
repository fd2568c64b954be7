Imports ECM_Objects

' The 42fr and MPT 2.9 editors' view models hold WPF-typed fields (BitmapImage, Visibility) and do not load
' under Mono; the 42fr editor's tap rows (dgTaps) do, and compute from the memory image.
Public Class WPFViewModelTests

    <Fact>
    Public Sub TapRowOf42frEditorEditsTheMemoryImage()
        Dim ee As New UserMemory42fr("") With {.RegMode = UserMemory.RegulationMode.Speed}
        Dim row As New WPF_Controls.DiscreteDemand("Speed 2", ee, UserMemory.Tap.Speed2)
        row.Demand = 1000
        row.OnSlew = 45.5
        Assert.Equal(100, ee.Demand(UserMemory.Tap.Speed2))
        Assert.Equal(UserMemory.Slew_Rate.slew_rate_45_5, ee.SlewOn(UserMemory.Tap.Speed2))

        ee.Demand(UserMemory.Tap.Speed2) = 51
        ee.SlewOff(UserMemory.Tap.Speed2) = UserMemory.Slew_Rate.slew_rate_163_8
        Assert.Equal(510, row.Demand)
        Assert.Equal(163.8, row.OffSlew)
    End Sub

    <Fact>
    Public Sub SlewRateOutsideTheChoicesIsRefusedAndTheImageKept()
        Dim ee As New UserMemory42fr("")
        Dim row As New WPF_Controls.DiscreteDemand("Speed 1", ee, UserMemory.Tap.Speed1)
        row.OnSlew = 22.1
        Dim image() As Byte = CType(ee.vEE.Clone(), Byte())
        Assert.Throws(Of ComponentModel.InvalidEnumArgumentException)(Sub() row.OnSlew = 40)
        Assert.Equal(image, ee.vEE)
        Assert.Equal(22.1, row.OnSlew)
    End Sub

    ' Label import decodes what it reads, as label export encodes what it writes.
    <Fact>
    Public Sub ALabelSavedOverAnExistingFileIsEncodedAsANewOneIs()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".lbl")
        Dim label As New WPF_Controls.Report With {.Definition = "<DrawablePicture />"}
        Try
            Assert.True(label.Save(path))
            Assert.Equal(label.Definition, UserMemory.Decode(IO.File.ReadAllText(path)))
            label.Definition = "<DrawablePicture PageSettings_Landscape=""true"" />"
            Assert.True(label.Save(path))
            Assert.Equal(label.Definition, UserMemory.Decode(IO.File.ReadAllText(path)))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub
End Class
