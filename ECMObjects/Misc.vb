Imports System.ComponentModel
Imports System.Xml.Linq

''' <summary>Settings shared between the configuration screens and the legacy model file writer.</summary>
Public Class Mmap2cfg
    ''' <summary>
    ''' Shared properties, so every screen and the file writer see one process-wide value; MaxTq and
    ''' Qty start at 1, and MaxAF starts at 0.
    ''' </summary>
    Public Shared Property MaxTq As Double = 1
    Public Shared Property MaxAF As Double
    Public Shared Property Qty As Integer = 1

    ''' <summary>Writes a 5.0 image as the ICM2 file the 2.3 import reads.</summary>
    Public Shared Sub WriteModelFile(fileName As String, image As Byte())
        ' The raw bytes are wrapped in a 5.0 memory object because ICM2Lines reads its lines from
        ' a UserMemory, not from a byte array.
        Dim ee As New UserMemory5P0("")
        ee.vEE = image
        ' WriteAllLines replaces any existing file of that name.
        IO.File.WriteAllLines(fileName, ECM_Model_2P3.ICM2Lines(ee))
    End Sub
End Class

''' <summary>The application's clipboard for demand constants and label definitions.</summary>
Public Class Clip_Board
    ''' <summary>
    ''' Keys are the integer values of ConstantLetter; the enum widens to Integer where the
    ''' properties index these dictionaries.
    ''' </summary>
    Private ReadOnly m_Constants As New Dictionary(Of Integer, Double)
    Private ReadOnly m_Constants2 As New Dictionary(Of Integer, Double)

    Public Property AirFlowDemandMax As Double
    Public Property LabelDefinition As String

    Public Property DemandConstant(letter As UserMemory.ConstantLetter) As Double
        Get
            Dim v As Double
            ' TryGetValue leaves v at 0 for a letter never set, so an unset constant reads the
            ' same as a stored zero.
            m_Constants.TryGetValue(letter, v)
            Return v
        End Get
        Set(value As Double)
            ' Assigning through the indexer adds the letter or replaces its earlier value.
            m_Constants(letter) = value
        End Set
    End Property

    ''' <summary>Constants of the second (7-constant) airflow model.</summary>
    Public Property DemandConstant2(letter As UserMemory.ConstantLetter) As Double
        Get
            Dim v As Double
            m_Constants2.TryGetValue(letter, v)
            Return v
        End Get
        Set(value As Double)
            m_Constants2(letter) = value
        End Set
    End Property

    Public ReadOnly Property IsEmpty As Boolean
        Get
            ' LabelDefinition is not checked, so a clipboard holding only a label definition still
            ' reports empty.
            Return m_Constants.Count = 0 AndAlso m_Constants2.Count = 0 AndAlso AirFlowDemandMax = 0
        End Get
    End Property

    Public Sub Clear()
        ' Clear also leaves LabelDefinition as it is.
        m_Constants.Clear()
        m_Constants2.Clear()
        AirFlowDemandMax = 0
    End Sub
End Class

''' <summary>A label design; EncodedReportDefinition is the definition in Base64 (UTF-8) as programs store it.</summary>
Public Class LabelInfo
    Public Property Distributor As Boolean
    Public Property ReportDefinition As String = ""

    Public Sub New(distributor As Boolean)
        Me.Distributor = distributor
    End Sub

    Public Property EncodedReportDefinition As String
        Get
            ' For example, a definition "AB" becomes UTF-8 bytes 65 66, which encode as "QUI=";
            ' the setter reverses this, and text that is not valid Base64 makes
            ' Convert.FromBase64String throw FormatException.
            Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(ReportDefinition))
        End Get
        Set(value As String)
            ReportDefinition = Text.Encoding.UTF8.GetString(Convert.FromBase64String(value))
        End Set
    End Property

    ''' <summary>Values printed on the label: one row of name/value pairs.</summary>
    Public ReadOnly Property CalcValuesTable(Optional partNumber As String = "", Optional description As String = "", Optional serialNumber As String = "",
                                             Optional dateCode As String = "", Optional horsepower As String = "", Optional voltage As String = "",
                                             Optional customer As String = "") As DataTable
        Get
            ' A new table is built on every read, with seven string columns in a fixed order.
            Dim t As New DataTable("CalcValues")
            For Each c As String In {"PartNumber", "Description", "SerialNumber", "DateCode", "Horsepower", "Voltage", "Customer"}
                t.Columns.Add(c, GetType(String))
            Next
            ' Rows.Add takes the values by position, so their order must match the column names
            ' above.
            t.Rows.Add(partNumber, description, serialNumber, dateCode, horsepower, voltage, customer)
            Return t
        End Get
    End Property
End Class

Public Class ByteCollection
    Inherits List(Of Byte)
End Class

Public Class FileUtility
    ''' <summary>The file's text as one line (line breaks replaced by the separator).</summary>
    Public Shared Function File2Line(fileName As String, separator As String) As String
        ' ReadAllLines drops CR, LF and CRLF endings alike; an empty file gives "", and a final
        ' line break adds no trailing separator.
        Return String.Join(separator, IO.File.ReadAllLines(fileName))
    End Function
End Class

Public Class MotorProductType
    Public Property Type As UserMemory.ProductTypes
    Public Property Name As String = ""
    Public Property ImageName As String = ""

    ''' <summary>
    ''' Any code that shows this object as text, such as a list control, shows its Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>The motor product types the program knows, read from MotorTypeList.xml (MotorType elements with Type, Name and ImageName).</summary>
Public Class MotorProductTypes
    Inherits Dictionary(Of UserMemory.ProductTypes, MotorProductType)

    ''' <summary>
    ''' Entries are added to whatever the dictionary already holds, so loading a second file merges
    ''' into the first.
    ''' </summary>
    Public Sub Load(fileName As String)
        ' A relative name that is not found from the current folder is retried under the
        ' application's base directory; rooted paths are used unchanged.
        If Not IO.Path.IsPathRooted(fileName) AndAlso Not IO.File.Exists(fileName) Then fileName = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName)
        For Each x As XElement In XElement.Load(fileName).Elements("MotorType")
            ' Enum.Parse accepts a member name or a numeric string and is case-sensitive; a name
            ' that is not a member throws ArgumentException.
            Dim t As UserMemory.ProductTypes = CType([Enum].Parse(GetType(UserMemory.ProductTypes), x.@Type), UserMemory.ProductTypes)
            ' The indexer replaces an earlier entry for the same type, so a later MotorType
            ' element wins; a missing Name or ImageName attribute stores Nothing rather than "".
            Me(t) = New MotorProductType With {.Type = t, .Name = x.@Name, .ImageName = x.@ImageName}
        Next
    End Sub
End Class

''' <summary>Converts airflow and torque between units; RefUnits is the unit values are kept in.</summary>
Public Class UnitConverter
    Public ReadOnly Property RefUnits As UnitOfMeasure
    ''' <summary>
    ''' MaxValue is the maximum expressed in RefUnits and only matters for the percent units; at 0,
    ''' every percent unit has factor 0.
    ''' </summary>
    Public Property MaxValue As Double

    Public Sub New(measurement As MeasurementType, refUnits As UnitOfMeasure)
        Me.RefUnits = refUnits
    End Sub

    ''' <summary>
    ''' Size of one unit in the base unit (CFM for airflow, N·m for torque); percent units scale by MaxValue. The airflow
    ''' form's torque units (ftlb), its stored torque (N_m) and the motor's torque demand (RefTorque) are percent of maximum.
    ''' </summary>
    Private Function Factor(u As UnitOfMeasure) As Double
        ' Every factor is the size of one unit in CFM or N·m; for example, one lb·ft is 1.35582
        ' N·m.
        Select Case u
            ' L_s is grouped with the CFM units here, so it gets factor 1 and the label "CFM".
            Case UnitOfMeasure.CFM, UnitOfMeasure.ActualAirflow, UnitOfMeasure.ft3_per_min, UnitOfMeasure.L_s : Return 1
            Case UnitOfMeasure.cmm : Return 35.3147
            Case UnitOfMeasure.lps : Return 2.11888
            Case UnitOfMeasure.lpm : Return 0.0353147
            Case UnitOfMeasure.NewtonMeters : Return 1
            Case UnitOfMeasure.lbft : Return 1.35582
            Case UnitOfMeasure.OZF_IN, UnitOfMeasure.ozIn : Return 0.00706155
            Case UnitOfMeasure.oz_ft : Return 0.0847386
            ' One percent is a hundredth of MaxValue, converted to the base unit through RefUnits.
            ' With RefUnits lbft and MaxValue 2, one percent is 2 × 1.35582 / 100 = 0.0271164 N·m.
            Case UnitOfMeasure.Percent, UnitOfMeasure.TorquePercent, UnitOfMeasure.PercentPct, UnitOfMeasure.N_m, UnitOfMeasure.ftlb, UnitOfMeasure.RefTorque : Return MaxValue * Factor(RefUnits) / 100
            ' Units not listed, such as InchesWC, get factor 1, so converting between two of them
            ' leaves the value unchanged.
            Case Else : Return 1
        End Select
    End Function

    Public Function Convert(value As Double, fromUnits As UnitOfMeasure, toUnits As UnitOfMeasure) As Double
        ' Equal units return the value untouched, so the percent factor is never computed and a
        ' MaxValue of 0 does not matter.
        If fromUnits = toUnits Then Return value
        Dim t As Double = Factor(toUnits)
        ' The value goes to the base unit and then to the target. For example, 10 cmm to CFM gives
        ' 10 × 35.3147 / 1 = 353.147, and 50 percent with the settings above to lbft gives 50 ×
        ' 0.0271164 / 1.35582 = 1. A zero target factor (a percent unit with MaxValue 0) returns 0
        ' instead of dividing by zero.
        Return If(t = 0, 0, value * Factor(fromUnits) / t)
    End Function

    ''' <summary>
    ''' The unit groups match those in Factor, so units that convert alike also display alike; units
    ''' not listed show their enum name.
    ''' </summary>
    Public Shared Function UnitString(u As UnitOfMeasure) As String
        Select Case u
            Case UnitOfMeasure.CFM, UnitOfMeasure.ActualAirflow, UnitOfMeasure.ft3_per_min, UnitOfMeasure.L_s : Return "CFM"
            Case UnitOfMeasure.cmm : Return "m³/min"
            Case UnitOfMeasure.lps : Return "L/s"
            Case UnitOfMeasure.lpm : Return "L/min"
            Case UnitOfMeasure.NewtonMeters : Return "N·m"
            Case UnitOfMeasure.lbft : Return "lb·ft"
            Case UnitOfMeasure.OZF_IN, UnitOfMeasure.ozIn : Return "oz·in"
            Case UnitOfMeasure.oz_ft : Return "oz·ft"
            Case UnitOfMeasure.Percent, UnitOfMeasure.TorquePercent, UnitOfMeasure.PercentPct, UnitOfMeasure.N_m, UnitOfMeasure.ftlb, UnitOfMeasure.RefTorque : Return "%"
            Case UnitOfMeasure.InchesWC : Return "in. WC"
            Case Else : Return u.ToString()
        End Select
    End Function
End Class

''' <summary>One command of a profile: its size byte, command byte and parameter bytes.</summary>
Public Class ProfileCommand
    Public Property Command As Byte
    Public Property Parameters As New List(Of Byte)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The first array element becomes Command and every following element a parameter; no size
    ''' byte is read, since Size is computed. An empty array throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub New(bytes As Byte())
        Command = bytes(0)
        Parameters.AddRange(bytes.Skip(1))
    End Sub

    Public ReadOnly Property Size As Integer
        Get
            ' Two bytes (the size byte and the command byte) plus the parameters; for example,
            ' three parameters give 5.
            Return 2 + Parameters.Count
        End Get
    End Property
End Class

''' <summary>A motor profile: its runs, or for spa motors its commands; saved in profile data files (XML).</summary>
Partial Public Class Profile
    Public Const ProfileFileType As String = ".ecmprofile"

    Public Property Name As String = ""
    Public Property Notes As String = ""
    Public Property PreLoad As Boolean
    Public Property Number As Byte
    Public Property Commands As New List(Of ProfileCommand)
    ''' <summary>
    ''' Runs are keyed by the integer value of Profile_Run and are created on demand by Run.
    ''' </summary>
    Private ReadOnly m_Runs As New Dictionary(Of Integer, ProfileRun5P0)

    ''' <summary>Demand and time of one run of a profile.</summary>
    Public Class ProfileRun5P0
        Public Property Demand As Double
        Public Property Time As Double
    End Class

    Public ReadOnly Property Run(runType As Profile_Run) As ProfileRun5P0
        Get
            ' Reading a run that does not exist yet adds an empty one, so merely reading it makes
            ' ToXml write that run.
            If Not m_Runs.ContainsKey(runType) Then m_Runs(runType) = New ProfileRun5P0
            Return m_Runs(runType)
        End Get
    End Property

    ''' <summary>Bytes of the profile in memory: the name with its terminator, the commands, the end marker and the checksum.</summary>
    Public Overridable ReadOnly Property Size As Integer
        Get
            ' Name.Length counts characters, which matches bytes only for ASCII names. For
            ' example, the name "Heat" with commands of sizes 5 and 2 gives 4 + 1 + 7 + 3 = 15.
            Return Name.Length + 1 + Commands.Sum(Function(c) c.Size) + 3
        End Get
    End Property

    Public Sub SaveData(fileName As String)
        ToXml().Save(fileName)
    End Sub

    Friend Function ToXml() As XElement
        ' Only Name, Notes, PreLoad, the commands and the runs are written; Number is not part of
        ' the XML.
        Dim x As New XElement("Profile", New XAttribute("Name", Name), New XAttribute("Notes", Notes), New XAttribute("PreLoad", PreLoad))
        For Each c As ProfileCommand In Commands
            ' Parameters are stored as the element text, as decimal bytes separated by single
            ' spaces, for example "2 3 250".
            x.Add(New XElement("Command", New XAttribute("Command", c.Command), String.Join(" ", c.Parameters)))
        Next
        For Each kv As KeyValuePair(Of Integer, ProfileRun5P0) In m_Runs
            x.Add(New XElement("Run", New XAttribute("Type", kv.Key), New XAttribute("Demand", kv.Value.Demand), New XAttribute("Time", kv.Value.Time)))
        Next
        Return x
    End Function

    ''' <summary>Loads the profile; False when the file is not a readable profile file.</summary>
    Public Function LoadData(fileName As String) As Boolean
        ' FileNotFoundException is an IOException, so a missing file returns False; other errors,
        ' such as a CByte value over 255 (OverflowException) or a bad PreLoad value, are not
        ' caught and reach the caller.
        Try
            FromXml(XElement.Load(fileName))
            Return True
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is Xml.XmlException OrElse TypeOf ex Is FormatException
            Return False
        End Try
    End Function

    Friend Sub FromXml(x As XElement)
        Name = x.@Name : Notes = x.@Notes : PreLoad = CBool(x.@PreLoad)
        ' Commands and runs are replaced rather than merged; Number is left unchanged.
        Commands.Clear()
        For Each c As XElement In x.Elements("Command")
            Dim cmd As New ProfileCommand With {.Command = CByte(c.@Command)}
            ' Text that is not empty is split on single spaces; each piece must be a number from 0
            ' to 255.
            If c.Value <> "" Then cmd.Parameters.AddRange(c.Value.Split(" "c).Select(Function(p) CByte(p)))
            Commands.Add(cmd)
        Next
        m_Runs.Clear()
        For Each r As XElement In x.Elements("Run")
            ' If two Run elements have the same Type, the later one wins.
            m_Runs(CInt(r.@Type)) = New ProfileRun5P0 With {.Demand = CDbl(r.@Demand), .Time = CDbl(r.@Time)}
        Next
    End Sub
End Class

''' <summary>A spa motor profile as stored in the motor: number, name bytes, commands and a 16-bit checksum.</summary>
Public Class ProfileSpa
    Inherits Profile

    Public ReadOnly Property NameAsByteArray As List(Of Byte)
        Get
            ' ASCII encoding turns each character outside ASCII into "?" (byte 63), so the name
            ' bytes may differ from Name.
            Return Text.Encoding.ASCII.GetBytes(Name).ToList()
        End Get
    End Property

    ''' <summary>Sum of the number, name and command bytes.</summary>
    Private ReadOnly Property CheckSum As Integer
        Get
            ' Example: Number 1, name "A" (65) and one command 16 with parameters 2 and 3 (Size 4)
            ' give 1 + 65 + (4 + 16 + 5) = 91, so CheckSumLow is 91 and CheckSumHigh is 0.
            Dim sum As Integer = Number + NameAsByteArray.Sum(Function(b) CInt(b))
            For Each c As ProfileCommand In Commands
                sum += c.Size + c.Command + c.Parameters.Sum(Function(b) CInt(b))
            Next
            ' The mask keeps the low 16 bits, so a sum of 70000 becomes 4464.
            Return sum And &HFFFF
        End Get
    End Property

    Public ReadOnly Property CheckSumLow As Byte
        Get
            Return CByte(CheckSum And &HFF)
        End Get
    End Property

    Public ReadOnly Property CheckSumHigh As Byte
        Get
            ' The sum is already masked to 16 bits, so shifting right by 8 leaves at most 255 and
            ' CByte cannot overflow.
            Return CByte(CheckSum >> 8)
        End Get
    End Property
End Class

''' <summary>Profiles of a memory image; an index past the end adds empty profiles.</summary>
Public Class ProfileCollection
    Inherits List(Of Profile)

    ''' <summary>
    ''' One mode per run, shared by all profiles in the collection; the modes are not part of
    ''' SaveData or LoadData.
    ''' </summary>
    Private ReadOnly m_HeatPumpRunModes As New Dictionary(Of Profile.Profile_Run, Profile.Profile_Heat_Pump_Run_Mode)

    ''' <summary>How the heat pump runs in each run of the profiles.</summary>
    Public Property HeatPumpRunMode(run As Profile.Profile_Run) As Profile.Profile_Heat_Pump_Run_Mode
        Get
            Dim m As Profile.Profile_Heat_Pump_Run_Mode
            ' A run with no stored mode returns the enum's zero value.
            m_HeatPumpRunModes.TryGetValue(run, m)
            Return m
        End Get
        Set(value As Profile.Profile_Heat_Pump_Run_Mode)
            m_HeatPumpRunModes(run) = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows replaces the indexer only when the collection is reached through a ProfileCollection
    ''' reference; through a List(Of Profile) reference, the base indexer applies and throws past
    ''' the end.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(index As Integer) As Profile
        Get
            While Count <= index
                ' Each added profile is named after the Profile_Type member whose value equals its
                ' index; if no member has that value, GetName gives Nothing. For example, Item(2)
                ' on an empty collection adds three profiles, for values 0, 1 and 2.
                Add(New Profile With {.Name = [Enum].GetName(GetType(Profile.Profile_Type), Count)})
            End While
            Return MyBase.Item(index)
        End Get
    End Property

    ''' <summary>Saves every profile into one file: a Profiles element holding each profile's data.</summary>
    Public Sub SaveData(fileName As String)
        Dim x As New XElement("Profiles")
        For Each p As Profile In Me
            ' Each profile element has the same form SaveData writes for a single profile, so
            ' LoadData can read every one with FromXml.
            x.Add(p.ToXml())
        Next
        x.Save(fileName)
    End Sub

    Public Function LoadData(fileName As String) As Boolean
        Dim x As XElement
        Try
            x = XElement.Load(fileName)
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is Xml.XmlException
            Return False
        End Try
        Clear()
        For Each px As XElement In x.Elements("Profile")
            ' Every profile is loaded as a base Profile, whatever kind it was saved from. An error
            ' in FromXml is not caught and leaves the collection partly filled.
            Dim p As New Profile
            p.FromXml(px)
            Add(p)
        Next
        Return True
    End Function
End Class

''' <summary>A field of the archive (production data) area of the memory.</summary>
Partial Public Class ECM_Archive_Field
    Public Property Name As String = ""
    Public Property Key As String = ""
    Public Property PageNumber As Integer
    Public Property StartingLocation As Integer
    Public Property Size As Integer
    Public Property ValueType As ArchiveFieldValueTypes
    Public Property Values As New List(Of String)

    Public ReadOnly Property ValueCount As Integer
        Get
            Return Values.Count
        End Get
    End Property
End Class

''' <summary>Layout (format file) and values (data file) of the archive area; both files are XML.</summary>
Public Class ECM_Archive_Info
    Public Const ArchiveFormatFileType As String = ".ecmarchfmt"
    Public Const ArchiveDataFileType As String = ".ecmarchdat"

    ''' <summary>
    ''' Fields are kept in order, and each indexed property below takes its position in this list;
    ''' an index out of range throws ArgumentOutOfRangeException.
    ''' </summary>
    Private ReadOnly m_Fields As New List(Of ECM_Archive_Field)

    Public ReadOnly Property FieldCount As Integer
        Get
            Return m_Fields.Count
        End Get
    End Property

    Public ReadOnly Property Field(i As Integer) As ECM_Archive_Field
        Get
            Return m_Fields(i)
        End Get
    End Property

    Public Property FieldName(i As Integer) As String
        Get
            Return m_Fields(i).Name
        End Get
        Set(value As String)
            m_Fields(i).Name = value
        End Set
    End Property

    Public Property FieldKey(i As Integer) As String
        Get
            Return m_Fields(i).Key
        End Get
        Set(value As String)
            m_Fields(i).Key = value
        End Set
    End Property

    Public Property FieldType(i As Integer) As ECM_Archive_Field.ArchiveFieldValueTypes
        Get
            Return m_Fields(i).ValueType
        End Get
        Set(value As ECM_Archive_Field.ArchiveFieldValueTypes)
            m_Fields(i).ValueType = value
        End Set
    End Property

    Public Property FieldPageNumber(i As Integer) As Integer
        Get
            Return m_Fields(i).PageNumber
        End Get
        Set(value As Integer)
            m_Fields(i).PageNumber = value
        End Set
    End Property

    Public Property FieldStartingLocation(i As Integer) As Integer
        Get
            Return m_Fields(i).StartingLocation
        End Get
        Set(value As Integer)
            m_Fields(i).StartingLocation = value
        End Set
    End Property

    Public Property FieldSize(i As Integer) As Integer
        Get
            Return m_Fields(i).Size
        End Get
        Set(value As Integer)
            m_Fields(i).Size = value
        End Set
    End Property

    Public Property FieldValue(i As Integer, j As Integer) As String
        Get
            Dim f As ECM_Archive_Field = m_Fields(i)
            ' Reading past the end of the values returns "" and does not grow the list.
            Return If(j < f.Values.Count, f.Values(j), "")
        End Get
        Set(value As String)
            Dim f As ECM_Archive_Field = m_Fields(i)
            ' Writing past the end pads with empty strings. For example, setting j = 2 on an empty
            ' list gives "", "", value.
            While f.Values.Count <= j : f.Values.Add("") : End While
            f.Values(j) = value
        End Set
    End Property

    Public Sub SaveFormat(fileName As String)
        Dim x As New XElement("ArchiveFormat")
        For Each f As ECM_Archive_Field In m_Fields
            x.Add(New XElement("Field", New XAttribute("Name", f.Name), New XAttribute("Key", f.Key), New XAttribute("Page", f.PageNumber),
                New XAttribute("Start", f.StartingLocation), New XAttribute("Size", f.Size), New XAttribute("Type", CInt(f.ValueType))))
        Next
        x.Save(fileName)
    End Sub

    Public Sub LoadFormat(fileName As String)
        ' Loading a format replaces all fields, so values read earlier are lost; LoadData should
        ' come after LoadFormat.
        m_Fields.Clear()
        For Each x As XElement In XElement.Load(fileName).Elements("Field")
            m_Fields.Add(New ECM_Archive_Field With {.Name = x.@Name, .Key = x.@Key, .PageNumber = CInt(x.@Page), .StartingLocation = CInt(x.@Start),
                .Size = CInt(x.@Size), .ValueType = CType(CInt(x.@Type), ECM_Archive_Field.ArchiveFieldValueTypes)})
        Next
    End Sub

    Public Sub SaveData(fileName As String)
        Dim x As New XElement("ArchiveData")
        For Each f As ECM_Archive_Field In m_Fields
            ' Data is keyed by Key alone; page, location, size and type come only from the format
            ' file.
            x.Add(New XElement("Field", New XAttribute("Key", f.Key), f.Values.Select(Function(v) New XElement("Value", v))))
        Next
        x.Save(fileName)
    End Sub

    Public Sub LoadData(fileName As String)
        For Each x As XElement In XElement.Load(fileName).Elements("Field")
            ' Fields are matched by Key against the fields already loaded; when several fields
            ' share a key, only the first is filled.
            Dim f As ECM_Archive_Field = m_Fields.FirstOrDefault(Function(a) a.Key = x.@Key)
            ' Data for a key the format does not define is skipped; fields with no entry in the
            ' data file keep their current values.
            If f Is Nothing Then Continue For
            f.Values.Clear()
            f.Values.AddRange(x.Elements("Value").Select(Function(v) v.Value))
        Next
    End Sub
End Class

''' <summary>An error the motor programmer reports, with its causes and the steps to take.</summary>
Partial Public Class ECMErrorMessage
    Public Property ErrorNumber As Integer
    Public Property ManualModeDescription As String = ""
    Public Property Causes As String = ""
    Public Property Steps As String = ""
    Public Property Icon As ErrorMessageIcon
End Class

''' <summary>Header of an ECM 2.3 distributor file: lines "Key=Value" (CustDesigner, CustDesignDate, HP, CustPartNumber, CustDescription).</summary>
Public Class ECM_2P3_DISTRIBUTOR
    Public Property CustDesigner As String = ""
    Public Property CustDesignDate As String = ""
    Public Property HP As String = ""
    Public Property CustPartNumber As String = ""
    Public Property CustDescription As String = ""

    Public Sub LoadFile23(fileName As String, password As String)
        For Each l As String In IO.File.ReadAllLines(fileName)
            ' The value is taken after the first "=", so a value can itself contain "=".
            Dim i As Integer = l.IndexOf("="c)
            If i < 0 Then Continue For
            Dim v As String = l.Substring(i + 1).Trim()
            ' Keys are trimmed, lose any leading ";" and compare case-insensitively; for example,
            ' ";hp = 1/2" sets HP to "1/2". Unknown keys are ignored, and a repeated key keeps its
            ' last value.
            Select Case l.Substring(0, i).Trim().TrimStart(";"c).ToUpperInvariant()
                Case "CUSTDESIGNER" : CustDesigner = v
                Case "CUSTDESIGNDATE" : CustDesignDate = v
                Case "HP" : HP = v
                Case "CUSTPARTNUMBER" : CustPartNumber = v
                Case "CUSTDESCRIPTION" : CustDescription = v
            End Select
        Next
    End Sub
End Class

Partial Public Class MemoryChangeInfo
End Class

Partial Public Class Class3P0
End Class

Partial Public Class MotorTypeConstants
End Class
