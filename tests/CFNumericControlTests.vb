Imports System.Threading
Imports Controls_UIObjects

Public Class CFNumericControlTests
    <Fact>
    Public Sub AValueTypedInIsReportedOnceByTheTimer()
        Using ctl As New CFNumericControl()
            Dim reported As New List(Of Double)
            ' The handler may run on the timer's thread, so the list is locked on each add and on
            ' the read.
            AddHandler ctl.ValueChanged, Sub(v)
                                              SyncLock reported
                                                  reported.Add(v)
                                              End SyncLock
                                          End Sub
            ctl.ReportingInterval = 100
            ctl.Value = 42
            ' 600 ms spans six 100 ms intervals, yet a value set once must be reported only once.
            Thread.Sleep(600)
            SyncLock reported
                Assert.Equal(New Double() {42}, reported.ToArray())
            End SyncLock
            Assert.Equal(42.0, ctl.CurrentValue)
        End Using
    End Sub

    <Fact>
    Public Sub AValueOutsideTheRangeIsIgnored()
        Using ctl As New CFNumericControl()
            ctl.Value = 42
            ' 150 is outside the default range and is ignored, leaving 42. Lowering MaxValue to 30
            ' then pulls the value down to the new maximum.
            ctl.Value = 150
            Assert.Equal(42.0, ctl.Value)
            ctl.MaxValue = 30
            Assert.Equal(30.0, ctl.Value)
        End Using
    End Sub

    <Fact>
    Public Sub AFineSlideGoesOnFromAValueSetAboveTheMinimum()
        Using ctl As New CFNumericControl()
            ctl.MaxValue = 150
            ctl.MinValue = 50
            ctl.Value = 100
            Dim fine As System.Windows.Forms.TrackBar = ConfigurationTests.Find(Of System.Windows.Forms.TrackBar)(ctl, "tbFine")
            ' One step of the fine track bar from 100, in a 50 to 150 range, gives 100.5. The
            ' slide therefore starts from the value set, not from the minimum.
            fine.Value += 1
            Assert.Equal(100.5, ctl.Value, 2)
        End Using
    End Sub
End Class
