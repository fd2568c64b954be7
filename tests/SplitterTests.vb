Imports System.Windows.Forms
Imports Controls_UIObjects.ZALVOLOR.Controls

Public Class SplitterTests
    <Fact>
    Public Sub CollapsingHidesThePanelAndShrinksTheFormRestoringShowsItAgain()
        Using frm As New Form With {.Width = 400}
            Dim pnl As New Panel With {.Dock = DockStyle.Left, .Width = 120}
            Dim spl As New ZALVOLORSplitter With {.Dock = DockStyle.Left, .ControlToHide = pnl, .ExpandParentForm = True}
            ' Docking is laid out from the end of the collection, so the panel takes the left edge
            ' and the splitter sits just right of it.
            frm.Controls.AddRange(New Control() {spl, pnl})
            frm.Show()
            spl.IsCollapsed = True
            Assert.False(pnl.Visible)
            ' With ExpandParentForm set, collapsing narrows the form by the hidden panel's width:
            ' 400 - 120 = 280.
            Assert.Equal(280, frm.Width)
            spl.IsCollapsed = False
            Assert.True(pnl.Visible)
            Assert.Equal(400, frm.Width)
            ' Restoring the panel keeps the width it had before it was hidden.
            Assert.Equal(120, pnl.Width)
        End Using
    End Sub
End Class
