' Turns motor operations into macro entries and serial packets, and relays motor controller events
' to the form's controls. StopMotor and the two delay methods look up a template command by
' keyword, add a clone of it to importmacro.Commands, and add one matching text line to
' FileContents holding a label and the packet bytes. The stop packet is built in a fixed order:
' SerialArrayInitialization writes the header, then Checksum fills the check bytes, then
' ArrayToCommaDelimitedString formats the result. Events from mtrController are passed through
' Invoke to UI-thread methods that update the gauges and the comm log, and re-enable btnSend.
Imports Ctl_Label_Editor
Imports ZALVOLOR.Graphing
Imports System.Math
Imports EcmMath
Imports ComPortLogControl
Imports System.Threading
Imports System.Drawing.Printing

Partial Public Class frmMacros
  Inherits System.Windows.Forms.Form

  'Delegate types
  Private Delegate Sub motorControllerPollDelegateType(ByVal lineType As ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex, ByVal value As Double)
  Private Delegate Sub motorControllerStatusDelegateType(ByVal status As String)
  Private Delegate Sub motorControllerCommStatusDelegateType(ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String)
  Private Delegate Sub motorControllerCommErrStatusDelegateType(ByVal ErrMessage As String, ByVal bstring As String)
  Private Delegate Sub motorControllerCompletionDelegateType()

  'Callback delegates

  Public Enum MotorStates
    running
    stopped
  End Enum

  Public Enum MotorControllerRev
    ECMX
    ECM2Point5
    ECM3
    ECMICE
  End Enum

  ''' <summary>
  ''' Which mode is chosen depends on which of Keyword1 to Keyword3 and the exclusion keyword are
  ''' non-empty.
  ''' </summary>
  Private Enum KeywordSearchTypeOptions
    OneKeyword
    OneKeywordWithExclude
    TwoKeywords
    TwoKeywordsWithExclude
    ThreeKeywords
    ThreeKeywordsWithExclude
  End Enum

  Private Sub StopMotor(ByVal Preamble As Integer, ByVal StopMsgLength As Integer, ByVal ProtocolVer As Integer, ByVal Addr As Integer, ByVal StopCmdCode As Integer, ByVal InputArray() As Integer)

    Dim StopCmd As ZALVOLOR.MacroObjects.Command

    ' The header must be in place before Checksum runs, because the checksum covers the header
    ' bytes. Any slots between index 5 and the check bytes stay as they were, which is zero for
    ' slots added by ReDim Preserve.
    SerialArrayInitialization(InputArray, Preamble, StopMsgLength, ProtocolVer, Addr, StopCmdCode)

    StopCmd = GetV2OrMetaCommandByKeyword("stop", , , "rsp")

    Checksum(InputArray)
    importmacro.Commands.Add(StopCmd)
    ' FileContents grows by one entry for each command added to importmacro, so the two stay in
    ' step. FileContents must already be allocated, because UBound fails on Nothing.
    ReDim Preserve FileContents(UBound(FileContents) + 1)
    FileContents(UBound(FileContents)) = Chr(34) & "Stop." & ArrayToCommaDelimitedString(InputArray)

  End Sub

  Private Sub SetICM2Delay(ByVal InputArray() As Integer, ByVal Delay_loc As String)
    Dim Delay As String
    Dim I As Integer
    Dim RunCmd As ZALVOLOR.MacroObjects.Command

    ' The cell value is multiplied by 60 and rounded to one decimal, keeping a leading space. For
    ' example, 0.5 becomes " 30". Any value that rounds to zero, such as 0.0004, gives " 0" and is
    ' raised to " 0.1".
    Delay = " " & Format(Math.Round(Val(ICM2SheetCells(Delay_loc)) * 60, 1), "")
    If Delay = " 0" Then Delay = " 0.1"
    RunCmd = GetV2OrMetaCommandByKeyword("mdelay", , , "rsp")
    RunCmd.Arguments(0).Value = CStr(Convert.ToDouble(Delay))

    ' The upper bound is 14 + Len(Delay). Indexes 0 to 13 hold the text prefix, the next
    ' Len(Delay) slots hold the delay characters, and the last slot holds ")". For " 30" the upper
    ' bound is 17.
    ReDim InputArray(13 + Len(Delay) + 1)
    InputArray(0) = Asc("m")
    InputArray(1) = Asc("M")
    InputArray(2) = Asc("S")
    InputArray(3) = Asc("e")
    InputArray(4) = Asc("t")
    InputArray(5) = Asc("N")
    InputArray(6) = Asc("e")
    InputArray(7) = Asc("w")
    InputArray(8) = Asc("D")
    InputArray(9) = Asc("e")
    InputArray(10) = Asc("l")
    InputArray(11) = Asc("a")
    InputArray(12) = Asc("y")
    InputArray(13) = Asc("(")
    For I = 1 To Len(Delay)
      InputArray(13 + I) = Asc(Strings.Right(Strings.Left(Delay, I), 1))
    Next
    InputArray(13 + I) = Asc(")")

    importmacro.Commands.Add(RunCmd)
    ReDim Preserve FileContents(UBound(FileContents) + 1)
    FileContents(UBound(FileContents)) = Chr(34) & "Delay set for " & Delay & " seconds." & ArrayToCommaDelimitedString(InputArray)
  End Sub

  Private Sub SetUserDefinedDelay(ByVal InputArray() As Integer, ByVal Delay As String)
    Dim I As Integer
    Dim RunCmd As ZALVOLOR.MacroObjects.Command

    ' The delay is used as typed, with no scaling. Only the exact string "0" is replaced, so "0.0"
    ' or " 0" pass through unchanged.
    If Delay = "0" Then Delay = "0.1"
    RunCmd = GetV2OrMetaCommandByKeyword("mdelay", , , "rsp")
    RunCmd.Arguments(0).Value = Delay

    ' This uses the same layout as SetICM2Delay. For "2.5", the upper bound is 17 and ")" goes in
    ' slot 17.
    ReDim InputArray(13 + Len(Delay) + 1)
    InputArray(0) = Asc("m")
    InputArray(1) = Asc("M")
    InputArray(2) = Asc("S")
    InputArray(3) = Asc("e")
    InputArray(4) = Asc("t")
    InputArray(5) = Asc("N")
    InputArray(6) = Asc("e")
    InputArray(7) = Asc("w")
    InputArray(8) = Asc("D")
    InputArray(9) = Asc("e")
    InputArray(10) = Asc("l")
    InputArray(11) = Asc("a")
    InputArray(12) = Asc("y")
    InputArray(13) = Asc("(")
    For I = 1 To Len(Delay)
      InputArray(13 + I) = Asc(Strings.Right(Strings.Left(Delay, I), 1))
    Next
    InputArray(13 + I) = Asc(")")

    importmacro.Commands.Add(RunCmd)
    ReDim Preserve FileContents(UBound(FileContents) + 1)
    FileContents(UBound(FileContents)) = Chr(34) & "Delay set for " & Delay & " seconds." & ArrayToCommaDelimitedString(InputArray)
  End Sub

  'This method gets the command in v2Protocol or MetaCommands based on search keywords provided
  Private Function GetV2OrMetaCommandByKeyword(ByVal Keyword1 As String, Optional ByVal Keyword2 As String = "", Optional ByVal Keyword3 As String = "", Optional ByVal KeywordToExclude As String = "rsp") As ZALVOLOR.MacroObjects.Command

    Dim CmdFound As ZALVOLOR.MacroObjects.Command = Nothing
    Dim TempCommand As ZALVOLOR.MacroObjects.Command
    Dim KeywordSearchType As KeywordSearchTypeOptions
    Dim TargetProtocolAndMetaCmds As List(Of ZALVOLOR.MacroObjects.Macro)

    'set keyword search type
    If Keyword1 <> "" And Keyword2 = "" And Keyword3 = "" And KeywordToExclude = "" Then KeywordSearchType = KeywordSearchTypeOptions.OneKeyword
    If Keyword1 <> "" And Keyword2 = "" And Keyword3 = "" And KeywordToExclude <> "" Then KeywordSearchType = KeywordSearchTypeOptions.OneKeywordWithExclude
    If Keyword1 <> "" And Keyword2 <> "" And Keyword3 = "" And KeywordToExclude = "" Then KeywordSearchType = KeywordSearchTypeOptions.TwoKeywords
    If Keyword1 <> "" And Keyword2 <> "" And Keyword3 = "" And KeywordToExclude <> "" Then KeywordSearchType = KeywordSearchTypeOptions.TwoKeywordsWithExclude
    If Keyword1 <> "" And Keyword2 <> "" And Keyword3 <> "" And KeywordToExclude = "" Then KeywordSearchType = KeywordSearchTypeOptions.ThreeKeywords
    If Keyword1 <> "" And Keyword2 <> "" And Keyword3 <> "" And KeywordToExclude <> "" Then KeywordSearchType = KeywordSearchTypeOptions.ThreeKeywordsWithExclude

    'Search for the command in the protocol and then the metacommand collection if it is not there
    Keyword1 = Keyword1.ToLower
    Keyword2 = Keyword2.ToLower
    Keyword3 = Keyword3.ToLower
    KeywordToExclude = KeywordToExclude.ToLower
    ' v2protocol is searched before MetaCommands, and the first matching command in collection
    ' order wins.
    TargetProtocolAndMetaCmds = New List(Of ZALVOLOR.MacroObjects.Macro) From {v2protocol, MetaCommands}

    For Each m As ZALVOLOR.MacroObjects.Macro In TargetProtocolAndMetaCmds
      For Each c As ZALVOLOR.MacroObjects.Command In m.Commands
        Select Case KeywordSearchType
          Case KeywordSearchTypeOptions.OneKeyword 'search with one keyword
            ' A match needs every keyword as a case-insensitive substring and no excluded
            ' substring. With "stop" and "rsp", a name like "Stop" matches but "StopRsp" does not.
            ' Exit For leaves only the inner loop; the check after it stops the outer loop.
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 Then CmdFound = c : Exit For
          Case KeywordSearchTypeOptions.OneKeywordWithExclude 'search with one keyword with an exclusion
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 And c.Name.ToLower.IndexOf(KeywordToExclude.ToLower) < 0 Then CmdFound = c : Exit For
          Case KeywordSearchTypeOptions.TwoKeywords 'search with two keywords
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword2.ToLower) >= 0 Then CmdFound = c : Exit For
          Case KeywordSearchTypeOptions.TwoKeywordsWithExclude 'search with two keywords with an exclusion
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword2.ToLower) >= 0 And _
               c.Name.ToLower.IndexOf(KeywordToExclude.ToLower) < 0 Then CmdFound = c : Exit For
          Case KeywordSearchTypeOptions.ThreeKeywords 'search with three keywords
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword2.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword3.ToLower) >= 0 Then CmdFound = c : Exit For
          Case KeywordSearchTypeOptions.ThreeKeywordsWithExclude 'search with three keywords with an exclusion
            If c.Name.ToLower.IndexOf(Keyword1.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword2.ToLower) >= 0 And c.Name.ToLower.IndexOf(Keyword3.ToLower) >= 0 And c.Name.ToLower.IndexOf(KeywordToExclude.ToLower) < 0 Then CmdFound = c : Exit For
        End Select
      Next
      If Not CmdFound Is Nothing Then Exit For
    Next

    ' Nothing in this part of the class catches this exception, so a keyword that matches nothing
    ' propagates to the caller.
    If CmdFound Is Nothing Then Throw New Exception("Command not recognized from keywords provided.")

    'Make a copy of the command detected and return it so you don't change the original if it is modified.
    TempCommand = CmdFound.Clone
    TempCommand.AlwaysShowUnfriendly = True
    GetV2OrMetaCommandByKeyword = TempCommand
  End Function

  Private Sub SerialArrayInitialization(ByRef InputArray() As Integer, ByVal Preamble As Integer, ByVal MsgLength As Integer, ByVal ProtocolVer As Integer, ByVal Addr As Integer, ByVal CmdCode As Integer)

    'Size the array to be redimensioned for the msglength of the packet
    ReDim Preserve InputArray(MsgLength - 1)

    'put the first five elements in the array that will be used in all command packets
    InputArray(0) = Preamble
    InputArray(1) = MsgLength
    InputArray(2) = ProtocolVer
    InputArray(3) = Addr
    InputArray(4) = CmdCode

  End Sub

  Private Sub Checksum(ByRef InputArray() As Integer)
    Dim ChkA As Integer = 0
    Dim ChkB As Integer = 0

    ' Two running sums modulo 255 are taken over every element except the last three slots. For
    ' {1, 2, _, _, _}: ChkA goes 1 then 3, and ChkB goes 1 then 4. The first check byte is 255 - 7
    ' = 248, and the second is 255 - (3 + 248) mod 255 = 4.
    For I As Integer = 0 To UBound(InputArray) - 3
      ChkA = (ChkA + InputArray(I)) Mod 255
      ChkB = (ChkA + ChkB) Mod 255
    Next
    InputArray(UBound(InputArray) - 2) = 255 - (ChkA + ChkB) Mod 255
    ' The second check byte depends on the first, so the two assignments must stay in this order.
    InputArray(UBound(InputArray) - 1) = 255 - (ChkA + InputArray(UBound(InputArray) - 2)) Mod 255
    ' The packet always ends with 13.
    InputArray(UBound(InputArray)) = 13
  End Sub

  Private Function ArrayToCommaDelimitedString(ByRef InputArray() As Integer) As String
    Dim TempString As String
    ' For {1, 2, 13}, this returns a quote, a comma, a quote and " 1, 2, 13," followed by a
    ' closing quote. After the caller's quoted label, the line reads as two quoted comma-separated
    ' fields. An empty array gives only the opening and closing parts.
    TempString = Chr(34) & "," & Chr(34) & " "
    For I As Integer = 0 To UBound(InputArray)
      TempString = TempString & Format(InputArray(I), "")
      If I <> UBound(InputArray) Then TempString = TempString & ", "
    Next
    TempString = TempString & "," & Chr(34)
    ArrayToCommaDelimitedString = TempString
  End Function

  Private Sub motorController_OnPollValue(ByVal sender As MotorController, ByVal lineType As ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex, ByVal value As Double) Handles mtrController.OnPollValue
    ' Invoke runs the delegate held in motorControllerPollDelegate on the form's thread. The
    ' controller's raising thread waits until that update finishes.
    Invoke(motorControllerPollDelegate, New Object() {lineType, value})
  End Sub

  ' This method will be invoked on the UI thread:
  Private Sub motorControllerPollUpdate(ByVal lineType As ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex, ByVal value As Double)
    ' While the controller's StopMotor flag is set, all seven gauges are zeroed and the incoming
    ' value is ignored.
    If mtrController.StopMotor = True Then
      gspeed.Value = 0
      gcfm.Value = 0
      gtorque.Value = 0
      gvolts.Value = 0
      gtemp.Value = 0
      gefficiency.Value = 0
      gwatts.Value = 0
    Else
      ' The numeric line index maps as follows: 0 speed, 1 torque, 2 cfm, 3 watts, 4 temperature,
      ' 5 volts, 6 efficiency. Any other index updates nothing, and each value is narrowed to
      ' Single.
      Select Case lineType
        Case 0
          gspeed.Value = CSng(value)
        Case 2
          gcfm.Value = CSng(value)
        Case 1
          gtorque.Value = CSng(value)
        Case 5
          gvolts.Value = CSng(value)
        Case 4
          gtemp.Value = CSng(value)
        Case 6
          gefficiency.Value = CSng(value)
        Case 3
          gwatts.Value = CSng(value)
      End Select
    End If
  End Sub

  Private Sub motorController_OnStatus(ByVal sender As MotorController, ByVal status As String) Handles mtrController.OnStatus
    Invoke(motorControllerStatusDelegate, New Object() {status})
  End Sub

  ' This method will be invoked on the UI thread:
  Private Sub motorControllerStatusUpdate(ByVal status As String)
    ' Only this exact text, compared case-insensitively, re-enables sending and clears the global
    ' running flag. Every status, including this one, is then logged.
    If status.ToLower = "all commands sent." Then
      btnSend.Enabled = True
      Globals.App.MotorIsRunningInMacroEditor = False
    End If
    UpdateCommLog(ComPortLogControl.ComPortLogControl.LogClass.Status, status)
  End Sub

  Private Sub motorController_OnCommStatus(ByVal sender As MotorController, ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String) Handles mtrController.OnCommStatus
    Invoke(motorControllerCommStatusDelegate, New Object() {logclass, status})
  End Sub

  ' This method will be invoked on the UI thread:
  Private Sub motorControllerCommStatusUpdate(ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String)
    UpdateCommLog(logclass, status)
  End Sub

  Private Sub motorController_OnCommErrStatus(ByVal sender As MotorController, ByVal ErrMessage As String, ByVal b() As Byte) Handles mtrController.OnCommErrStatus
    Dim bstring As String = ""
    ' Zero bytes are skipped and the rest are joined with commas, so {5, 0, 12, 0} becomes "5,12".
    ' This formatting runs on the raising thread, before the Invoke.
    For Each b1 As Byte In b
      If b1 <> 0 Then bstring = bstring & b1.ToString & ","
    Next
    If bstring = "" Then
      bstring = "Data not available."
    Else
      bstring = bstring.Substring(0, bstring.Length - 1)
    End If
    Invoke(motorControllerCommErrStatusDelegate, New Object() {ErrMessage, bstring})
  End Sub

  ' This method will be invoked on the UI thread:
  Private Sub motorControllerCommErrStatusUpdate(ByVal ErrMessage As String, ByVal bstring As String)
    Dim LogMessage As String = "Error from motor: " & ErrMessage & ": " & bstring
    UpdateCommLog(ComPortLogControl.ComPortLogControl.LogClass.Status, LogMessage)
  End Sub

  Private Sub motorController_OnCompletion(ByVal sender As MotorController) Handles mtrController.OnCompletion
    Invoke(motorControllerCompletionDelegate)
  End Sub

  ' This method will be invoked on the UI thread:
  Private Sub motorControllerCompletion()
    ' This re-enables btnSend only. MotorIsRunningInMacroEditor is cleared only on the "all
    ' commands sent." status path.
    btnSend.Enabled = True
  End Sub

End Class
