' Static helpers for Crystal Reports that find report objects in a section by name, then either
' suppress them or set their text. RunMotorConfigReport fills the header text objects of a motor
' configuration report, binds a DataTable to it, and opens it non-modally in a viewer form that is
' an MDI child of frmMain. SetFieldsVisible shows or hides the tap-related fields by operating
' mode. It then hides particular tap slots for DC input, so its two stages must run in that order.
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Public Class CrystalHelper
  Public Shared Sub SetCrystalFieldVisible(ByVal isVisible As Boolean, ByVal fieldName As String, ByVal sec As CrystalDecisions.CrystalReports.Engine.Section)
    ' Callers pass the base name and "1" is appended. For example, "txtTapCount" looks up
    ' "txtTapCount1", and "txtDelay" & 3 becomes "txtDelay3" and then looks up "txtDelay31".
    fieldName &= "1"
    Dim bSuppress As Boolean = Not (isVisible)
    sec.ReportObjects(fieldName).ObjectFormat.EnableSuppress = bSuppress
  End Sub

  Public Shared Sub SetTextObject(ByVal txtObjectName As String _
                                  , ByVal sec As Section _
                                  , ByVal newText As String)

    ' The named object must be a TextObject, otherwise CType throws InvalidCastException.
    CType(sec.ReportObjects(txtObjectName), CrystalDecisions.CrystalReports.Engine.TextObject).Text = newText

  End Sub

  Public Shared Sub RunMotorConfigReport(ByVal motorName As String _
                                         , ByVal application_Program_Status As String _
                                         , ByVal appNotes As String _
                                         , ByVal programNotes As String _
                                         , ByVal dtMotorInfo As DataTable)

    Dim rptDoc As New rptMotor_Config
    Dim frmView As New frmCrystalRptViewer

    SetTextObject("txtTitle", rptDoc.SectionPageHeader, String.Format("{0} Motor Configuration Report", motorName))
    SetTextObject("txtApplication", rptDoc.SectionPageHeader, application_Program_Status)
    SetTextObject("txtAppNotes", rptDoc.SectionPageHeader, appNotes)
    ' Program notes go to the second page header section, while the other three texts go to the
    ' first.
    SetTextObject("txtProgramNotes", rptDoc.SectionPageHeader2, programNotes)
    rptDoc.SetDataSource(dtMotorInfo)

    frmView.CrystalReportViewer1.ReportSource = rptDoc
    ' Show returns immediately, and the viewer keeps its own reference to the report document.
    frmView.Show()

  End Sub

  Public Shared Sub SetFieldsVisible(ByVal section As Section _
                                     , ByVal opMode As ECM_Objects.UserMemory.OperatingMode _
                                     , ByVal rptInputType As String _
                                     , ByVal rptOutputType As String)

    ' Off and DTH hide the same three fields and Tap shows them; any other mode leaves them
    ' unchanged.
    Select Case opMode
      Case ECM_Objects.UserMemory.OperatingMode.Off
        SetCrystalFieldVisible(False, "txtTapCount", section)
        SetCrystalFieldVisible(False, "txtInputType", section)
        SetCrystalFieldVisible(False, "txtOutputType", section)
      Case ECM_Objects.UserMemory.OperatingMode.DTH
        SetCrystalFieldVisible(False, "txtTapCount", section)
        SetCrystalFieldVisible(False, "txtInputType", section)
        SetCrystalFieldVisible(False, "txtOutputType", section)
      Case ECM_Objects.UserMemory.OperatingMode.Tap
        SetCrystalFieldVisible(True, "txtTapCount", section)
        SetCrystalFieldVisible(True, "txtInputType", section)
        SetCrystalFieldVisible(True, "txtOutputType", section)
    End Select

    ' Tap slots 1 to 5 are shown only in Tap mode and hidden in every other mode.
    For j As Integer = 1 To 5
      If opMode = ECM_Objects.UserMemory.OperatingMode.Tap Then
        SetCrystalFieldVisible(True, "txtDelay" & j, section)
        SetCrystalFieldVisible(True, "txtOnDelay" & j, section)
        SetCrystalFieldVisible(True, "txtTorque" & j, section)
        SetCrystalFieldVisible(True, "txtPctOutput" & j, section)
        SetCrystalFieldVisible(True, "lblTap" & j, section)
      Else
        SetCrystalFieldVisible(False, "txtDelay" & j, section)
        SetCrystalFieldVisible(False, "txtOnDelay" & j, section)
        SetCrystalFieldVisible(False, "txtTorque" & j, section)
        SetCrystalFieldVisible(False, "txtPctOutput" & j, section)
        SetCrystalFieldVisible(False, "lblTap" & j, section)
      End If
    Next j

    ' This runs after the loop, so it narrows Tap mode. With DC input, slot 3's four fields are
    ' hidden, but lblTap3 is left visible. Slot 5 is hidden as well unless the output type is
    ' exactly "T4 Out, T5 12v". In other modes these fields are already hidden.
    If rptInputType = "DC" Then
      SetCrystalFieldVisible(False, "txtDelay3", section)
      SetCrystalFieldVisible(False, "txtOnDelay3", section)
      SetCrystalFieldVisible(False, "txtTorque3", section)
      SetCrystalFieldVisible(False, "txtPctOutput3", section)
      If rptOutputType <> "T4 Out, T5 12v" Then
        SetCrystalFieldVisible(False, "txtDelay5", section)
        SetCrystalFieldVisible(False, "txtOnDelay5", section)
        SetCrystalFieldVisible(False, "txtTorque5", section)
        SetCrystalFieldVisible(False, "txtPctOutput5", section)
      End If

    End If
  End Sub
End Class
