Imports System.Xml.Linq

''' <summary>A motor program: its memory image (EE) with the program's name, notes, part numbers and status.</summary>
Partial Public Class ECM_Model

    Public Property EE As UserMemory
    Public Property MdlName As String = ""
    Public Property Notes As String = ""
    Public Property LastEdited As String = ""
    Public Property Editor As String = ""
    Public Property OEMPartNumber As String = ""
    Public Property RPartNumber As String = ""
    Public Property ID As String = ""
    Public Property PublicationStatus As PubState

    ''' <summary>Products whose motors are programmed with the same line file (a program of one goes to each other).</summary>
    Private Shared ReadOnly CrossProgramFamily As UserMemory.ProductTypes() = {
        UserMemory.ProductTypes.Franklin_Open_Loop_Control_Board_Pro_MPTL_Format, UserMemory.ProductTypes.MPT_Liquid_Primary_Open_Loop_Board_Pro,
        UserMemory.ProductTypes.MPT_Liquid_Primary_Closed_Loop_Board_Pro, UserMemory.ProductTypes.MPT_Liquid_Secondary_Open_Loop_Board_Pro,
        UserMemory.ProductTypes.MPT_Large_Single_Slope, UserMemory.ProductTypes.MPT_Large_Dual_Slope}

    Public Sub New(firmware As String)
        EE = NewMemory(firmware)
    End Sub

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ee As UserMemory)
        Me.EE = ee
    End Sub

    Public Sub New(model As ECM_Model)
        Me.New("")
        CopyProperties(model)
    End Sub

    ''' <summary>The memory image a new model of this class starts with.</summary>
    Protected Overridable Function NewMemory(firmware As String) As UserMemory
        Return Globals.NewUserMemory(ECM_ModelFileCompiler.MotorProductType)
    End Function

    Public ReadOnly Property MotorProductType As UserMemory.ProductTypes
        Get
            Return EE.MotorProductType
        End Get
    End Property

    ''' <summary>The operating mode of the program, by name in capitals (as File ▸ Open's remap reads it).</summary>
    Public ReadOnly Property OpMode As String
        Get
            Return EE.OpMode.ToString().ToUpperInvariant()
        End Get
    End Property

    ''' <summary>The regulation (control) mode of the program, by name in capitals (TORQUE, SPEED, ...).</summary>
    Public ReadOnly Property ContMode As String
        Get
            Return EE.RegMode.ToString().ToUpperInvariant()
        End Get
    End Property

    ''' <summary>Copies the fields and the image bytes of another model (the image is copied as far as both reach).</summary>
    Public Sub CopyProperties(model As ECM_Model)
        MdlName = model.MdlName : Notes = model.Notes : LastEdited = model.LastEdited : Editor = model.Editor
        OEMPartNumber = model.OEMPartNumber : RPartNumber = model.RPartNumber : ID = model.ID : PublicationStatus = model.PublicationStatus
        EE.vEE = model.EE.vEE
    End Sub

    Public Function CrossProgrammingLookup(productType As UserMemory.ProductTypes) As UserMemory.ProductTypes()
        If Not CrossProgramFamily.Contains(productType) Then Return Nothing
        Return CrossProgramFamily.Where(Function(p) p <> productType).ToArray()
    End Function

    Public Shared Function GetEnumeration(Of T)(value As String, prefix As String) As T
        Return CType([Enum].Parse(GetType(T), prefix & value, True), T)
    End Function

    ''' <summary>Only what the application dialog's notes check takes stays: letters, digits, spaces, underscores and dashes.</summary>
    Public Shared Function RemoveInvalidNotesChars(notes As String) As String
        Return New String(If(notes, "").Where(Function(c) Char.IsLetterOrDigit(c) OrElse " _-".Contains(c)).ToArray())
    End Function

#Region " Distributor files "

    ''' <summary>The program as the motor programmer takes it: header lines (";key=value") then the image's S-records.</summary>
    Public Function DistributorFile(oem As String, label As String, internalUse As Boolean, extraHeaders As String()) As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine(";OEM=" & oem)
        sb.AppendLine(";MODEL=" & MdlName)
        sb.AppendLine(";TYPE=" & CInt(MotorProductType))
        If Not String.IsNullOrEmpty(label) Then sb.AppendLine(";LABEL=" & label)
        If extraHeaders IsNot Nothing Then
            For Each h As String In extraHeaders
                sb.AppendLine(";HEADER=" & h)
            Next
        End If
        sb.Append(EE.ToMotorolaHex())
        Return sb.ToString()
    End Function

    Public Function DistributorFile_V2(oem As String, label As String, internalUse As Boolean, crossHeaders As String(),
                                       crossMapping As Dictionary(Of String, String), crossBlakBox As String()) As String
        Dim sb As New Text.StringBuilder(DistributorFile(oem, label, internalUse, crossHeaders))
        If crossMapping IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, String) In crossMapping
                sb.AppendLine(";MAP=" & kv.Key & "," & kv.Value)
            Next
        End If
        If crossBlakBox IsNot Nothing Then
            For Each b As String In crossBlakBox
                sb.AppendLine(";CROSS")
                sb.Append(b)
            Next
        End If
        Return sb.ToString()
    End Function

    ''' <summary>Header of this program when it is sent as a cross program.</summary>
    Public Function AdditionalHeaderData_V2() As String
        Return String.Format("TYPE={0},MODEL={1},SIZE={2}", CInt(MotorProductType), MdlName, EE.UserMemoryBytesToReadWrite)
    End Function

    ''' <summary>Adds this program's parameter offsets ("product.parameter" = offset) to the mapping.</summary>
    Public Function AdditionalMemoryMapData(mapping As Dictionary(Of String, String)) As Dictionary(Of String, String)
        For Each r As DataRow In EE.EEMap.EETable.Rows
            mapping(CInt(MotorProductType) & "." & CStr(r("Parameter"))) = CStr(r("Offset_Dec"))
        Next
        Return mapping
    End Function

    ''' <summary>This program's image as S-records.</summary>
    Public Function AdditionalBlakBoxData() As String
        Return EE.ToMotorolaHex()
    End Function

#End Region

#Region " Application file "

    Friend Function ToXml() As XElement
        Return New XElement("Model", New XAttribute("Class", Me.GetType().Name), New XAttribute("Memory", EE.GetType().Name),
            New XAttribute("MdlName", MdlName), New XAttribute("Notes", RemoveInvalidNotesChars(Notes)), New XAttribute("LastEdited", LastEdited),
            New XAttribute("Editor", Editor), New XAttribute("OEMPartNumber", OEMPartNumber), New XAttribute("RPartNumber", RPartNumber),
            New XAttribute("ID", ID), New XAttribute("PublicationStatus", CInt(PublicationStatus)),
            New XElement("Overrides", String.Join(",", EE.ModelOverrides)),
            New XElement("Label", EE.Label.EncodedReportDefinition), New XElement("LabelDistributor", EE.LabelDistributor.EncodedReportDefinition),
            New XElement("LabelReplacement", EE.LabelReplacement.EncodedReportDefinition),
            New XElement("EE", BitConverter.ToString(EE.vEE).Replace("-", "")))
    End Function

    Friend Shared Function FromXml(x As XElement) As ECM_Model
        Dim asm As Reflection.Assembly = GetType(ECM_Model).Assembly
        Dim mem As UserMemory = CType(Activator.CreateInstance(asm.GetType("ECM_Objects." & x.@Memory), ""), UserMemory)
        Dim m As ECM_Model = CType(Activator.CreateInstance(asm.GetType("ECM_Objects." & x.@Class), mem), ECM_Model)
        m.MdlName = x.@MdlName : m.Notes = x.@Notes : m.LastEdited = x.@LastEdited : m.Editor = x.@Editor
        m.OEMPartNumber = x.@OEMPartNumber : m.RPartNumber = x.@RPartNumber : m.ID = x.@ID
        m.PublicationStatus = CType(CInt(x.@PublicationStatus), PubState)
        Dim hex As String = x.<EE>.Value
        Dim img(CInt(hex.Length / 2) - 1) As Byte
        For i As Integer = 0 To img.Length - 1
            img(i) = Convert.ToByte(hex.Substring(2 * i, 2), 16)
        Next
        mem.vEE = img
        If x.<Label>.Any() Then mem.Label.EncodedReportDefinition = x.<Label>.Value
        If x.<LabelDistributor>.Any() Then mem.LabelDistributor.EncodedReportDefinition = x.<LabelDistributor>.Value
        If x.<LabelReplacement>.Any() Then mem.LabelReplacement.EncodedReportDefinition = x.<LabelReplacement>.Value
        For Each p As String In x.<Overrides>.Value.Split(","c)
            If p <> "" Then mem.Override(p) = True
        Next
        Return m
    End Function

#End Region

End Class

''' <summary>An ECM 2.3 program, imported from its ICM2 file into a 5.0 image.</summary>
Public Class ECM_Model_2P3
    Inherits ECM_Model

    Public Property ImportErrorMsg As String = ""
    ''' <summary>Lines of the 2.3 program's label, distributor label and replacement label.</summary>
    Public Property Label As String() = {}
    Public Property LabelDistributor As String() = {}
    Public Property LabelReplacement As String() = {}

    Private Shared ReadOnly HorsepowerCells As New Dictionary(Of String, UserMemory.HP) From {
        {"0.33", UserMemory.HP.OneThird}, {"0.5", UserMemory.HP.OneHalf}, {"0.75", UserMemory.HP.ThreeQuarter}, {"1", UserMemory.HP.One}}
    Private Shared ReadOnly ConstantCells As New Dictionary(Of String, UserMemory.ConstantLetter) From {
        {"G64", UserMemory.ConstantLetter.Const_A}, {"G65", UserMemory.ConstantLetter.Const_B}, {"G66", UserMemory.ConstantLetter.Const_C}, {"G67", UserMemory.ConstantLetter.Const_D}}

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemory5P0(firmware)
    End Function

    ''' <summary>
    ''' Loads the image from the 2.3 program's ICM2 file, whose cells mean what the 2.3 macro wizard (frmMacros) reads in
    ''' them: rotation F42 (0 CCW, 1 CW), regulation F31 (4 airflow, 5 torque), horsepower B26, cutback speed G53, maximum
    ''' airflow G63 and the blower constants A1 to A4 in G64 to G67. The file has no label lines.
    ''' </summary>
    Public Function ImportModel(fileName As String) As Boolean
        Try
            Dim cells As Dictionary(Of String, String) = ReadCells(fileName)
            EE.Rotation = If(cells("F42") = "1", UserMemory.Rotation_Direction.CW, UserMemory.Rotation_Direction.CCW)
            EE.RegMode = If(cells("F31") = "5", UserMemory.RegulationMode.Torque, UserMemory.RegulationMode.Airflow)
            If HorsepowerCells.ContainsKey(cells("B26")) Then EE.Horsepower = HorsepowerCells(cells("B26"))
            EE.MultHiLimitSpeed = Val(cells("G53"))
            EE.AirflowDemandMax = Val(cells("G63"))
            For Each c As KeyValuePair(Of String, UserMemory.ConstantLetter) In ConstantCells
                EE.DemandConstant_Airflow(c.Value) = Val(cells(c.Key))
            Next
            MdlName = IO.Path.GetFileNameWithoutExtension(fileName)
            LastEdited = IO.File.GetLastWriteTime(fileName).ToString(Globalization.CultureInfo.InvariantCulture)
            Editor = Environment.UserName
            Return True
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is IO.InvalidDataException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is UnauthorizedAccessException
            ImportErrorMsg = "The file " & fileName & " could not be imported: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The cells of an ICM2 file by name ("F42"), as the macro wizard's Import_Data reads them: lines 1 to 6 and 32 to 38
    ''' are text, every other line holds the eight cells (A to H) of its row, a cell being text that a space follows.
    ''' </summary>
    Private Shared Function ReadCells(fileName As String) As Dictionary(Of String, String)
        Dim lines() As String = IO.File.ReadAllLines(fileName)
        If lines.Length < 98 Then Throw New IO.InvalidDataException("an ICM2 file has 98 lines, this one " & lines.Length & ".")
        Dim cells As New Dictionary(Of String, String)
        For i As Integer = 0 To lines.Length - 1
            If IsTextLine(i) Then Continue For
            Dim parts() As String = lines(i).Split(" "c)
            Dim row() As String = parts.Take(parts.Length - 1).Where(Function(c) c <> "").ToArray()
            If row.Length <> 8 Then Throw New IO.InvalidDataException("line " & (i + 1) & " does not hold eight cells.")
            For col As Integer = 0 To 7
                cells("ABCDEFGH"(col) & (i + 1)) = row(col)
            Next
        Next
        Return cells
    End Function

    ''' <summary>Lines 1 to 6 and 32 to 38 (indexes 0-5 and 31-37) of an ICM2 file are text, not cells.</summary>
    Private Shared Function IsTextLine(i As Integer) As Boolean
        Return i <= 5 OrElse (i >= 31 AndAlso i <= 37)
    End Function

    ''' <summary>The ICM2 file of a 5.0 image: the cells ImportModel reads, 0 in the others, the text lines empty.</summary>
    Friend Shared Function ICM2Lines(ee As UserMemory) As String()
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim cells As New Dictionary(Of String, String) From {
            {"F42", If(ee.Rotation = UserMemory.Rotation_Direction.CW, "1", "0")},
            {"F31", If(ee.RegMode = UserMemory.RegulationMode.Torque, "5", "4")},
            {"B26", If(HorsepowerCells.FirstOrDefault(Function(h) h.Value = ee.Horsepower).Key, "0")},
            {"G53", CSng(ee.MultHiLimitSpeed).ToString(inv)}, {"G63", CSng(ee.AirflowDemandMax).ToString(inv)}}
        For Each c As KeyValuePair(Of String, UserMemory.ConstantLetter) In ConstantCells
            cells(c.Key) = CSng(ee.DemandConstant_Airflow(c.Value)).ToString(inv)
        Next
        Dim lines(97) As String
        For i As Integer = 0 To 97
            Dim row As Integer = i + 1
            lines(i) = If(IsTextLine(i), "",
                          String.Concat("ABCDEFGH".Select(Function(col) If(cells.ContainsKey(col & row), cells(col & row), "0") & " ")))
        Next
        Return lines
    End Function
End Class

Public Class ECM_Model_5P0
    Inherits ECM_Model

    Public Property ImportedFrom2P3 As Boolean

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Public Sub New(model As ECM_Model)
        MyBase.New(model)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemory5P0(firmware)
    End Function
End Class

Public Class ECM_Model_Endura
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Public Sub New(model As ECM_Model)
        MyBase.New(model)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemoryEndura(firmware)
    End Function
End Class

Public Class ECM_Model_Endura_Pro
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Public Sub New(model As ECM_Model)
        MyBase.New(model)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemoryEnduraPro(firmware)
    End Function
End Class

Public Class ECM_Model_MPT_28
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Public Sub New(model As ECM_Model)
        MyBase.New(model)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemory_MPT_28(firmware)
    End Function
End Class

Public Class ECM_Model_MPT_29
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemory_MPT_29(firmware)
    End Function
End Class

Public Class ECM_Model_X13
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemoryX13(firmware)
    End Function

    ''' <summary>Distributor file of a 2.3 line file: its image and label lines; returns "" and a message when it cannot be read.</summary>
    Public Function DistributorFile2P3(fileName As String, oem As String, labelDefinition As String(), ByRef message As String, internalUse As Boolean) As String
        Dim m As New ECM_Model_2P3("")
        If Not m.ImportModel(fileName) Then
            message = m.ImportErrorMsg
            Return String.Empty
        End If
        Return m.DistributorFile(oem, m.Label.FirstOrDefault(), internalUse, labelDefinition)
    End Function
End Class

Public Class ECM_Model_X13_HV
    Inherits ECM_Model

    Public Sub New(firmware As String)
        MyBase.New(firmware)
    End Sub

    Public Sub New(ee As UserMemory)
        MyBase.New(ee)
    End Sub

    Protected Overrides Function NewMemory(firmware As String) As UserMemory
        Return New UserMemoryX13_HV(firmware)
    End Function
End Class
