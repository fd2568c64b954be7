Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Header5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Header5P0Row)
        
        Private columntxtApplication As Global.System.Data.DataColumn
        
        Private columntxtAppNotes As Global.System.Data.DataColumn
        
        Private columntxtProgramNotes As Global.System.Data.DataColumn
        
        Private columntxtSerialNumber As Global.System.Data.DataColumn
        
        Private columnOpMode As Global.System.Data.DataColumn
        
        Private columnVoltage As Global.System.Data.DataColumn
        
        Private columnHorsepower As Global.System.Data.DataColumn
        
        Private columnRotationDirection As Global.System.Data.DataColumn
        
        Private columnRegMode As Global.System.Data.DataColumn
        
        Private columnGLineDef As Global.System.Data.DataColumn
        
        Private columnOLineDef As Global.System.Data.DataColumn
        
        Private columnForcedEM As Global.System.Data.DataColumn
        
        Private columnUseAltKs As Global.System.Data.DataColumn
        
        Private columnFieldSelectTaps As Global.System.Data.DataColumn
        
        Private columnVSpdSlewRate As Global.System.Data.DataColumn
        
        Private columnAltVspdW As Global.System.Data.DataColumn
        
        Private columnHeatPumpPlusAuxHeat As Global.System.Data.DataColumn
        
        Private columnInstantOff As Global.System.Data.DataColumn
        
        Private columnDemandUnits As Global.System.Data.DataColumn
        
        Private columnFrequencyRange As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Header5P0RowChanged As Header5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Header5P0RowDeleting As Header5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Header5P0RowDeleted As Header5P0RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddHeader5P0Row(ByVal row As Header5P0Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddHeader5P0Row( _
                    ByVal txtApplication As String,  _
                    ByVal txtAppNotes As String,  _
                    ByVal txtProgramNotes As String,  _
                    ByVal txtSerialNumber As String,  _
                    ByVal OpMode As String,  _
                    ByVal Voltage As String,  _
                    ByVal Horsepower As String,  _
                    ByVal RotationDirection As String,  _
                    ByVal RegMode As String,  _
                    ByVal GLineDef As String,  _
                    ByVal OLineDef As String,  _
                    ByVal ForcedEM As String,  _
                    ByVal UseAltKs As String,  _
                    ByVal FieldSelectTaps As String,  _
                    ByVal VSpdSlewRate As String,  _
                    ByVal AltVspdW As String,  _
                    ByVal HeatPumpPlusAuxHeat As String,  _
                    ByVal InstantOff As String,  _
                    ByVal DemandUnits As String,  _
                    ByVal FrequencyRange As String) As Header5P0Row
            Dim rowHeader5P0Row As Header5P0Row = CType(Me.NewRow,Header5P0Row)
            Dim columnValuesArray() As Object = New Object() {txtApplication, txtAppNotes, txtProgramNotes, txtSerialNumber, OpMode, Voltage, Horsepower, RotationDirection, RegMode, GLineDef, OLineDef, ForcedEM, UseAltKs, FieldSelectTaps, VSpdSlewRate, AltVspdW, HeatPumpPlusAuxHeat, InstantOff, DemandUnits, FrequencyRange}
            rowHeader5P0Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowHeader5P0Row)
            Return rowHeader5P0Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Header5P0DataTable = CType(MyBase.Clone,Header5P0DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Header5P0DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columntxtApplication = MyBase.Columns("txtApplication")
            Me.columntxtAppNotes = MyBase.Columns("txtAppNotes")
            Me.columntxtProgramNotes = MyBase.Columns("txtProgramNotes")
            Me.columntxtSerialNumber = MyBase.Columns("txtSerialNumber")
            Me.columnOpMode = MyBase.Columns("OpMode")
            Me.columnVoltage = MyBase.Columns("Voltage")
            Me.columnHorsepower = MyBase.Columns("Horsepower")
            Me.columnRotationDirection = MyBase.Columns("RotationDirection")
            Me.columnRegMode = MyBase.Columns("RegMode")
            Me.columnGLineDef = MyBase.Columns("GLineDef")
            Me.columnOLineDef = MyBase.Columns("OLineDef")
            Me.columnForcedEM = MyBase.Columns("ForcedEM")
            Me.columnUseAltKs = MyBase.Columns("UseAltKs")
            Me.columnFieldSelectTaps = MyBase.Columns("FieldSelectTaps")
            Me.columnVSpdSlewRate = MyBase.Columns("VSpdSlewRate")
            Me.columnAltVspdW = MyBase.Columns("AltVspdW")
            Me.columnHeatPumpPlusAuxHeat = MyBase.Columns("HeatPumpPlusAuxHeat")
            Me.columnInstantOff = MyBase.Columns("InstantOff")
            Me.columnDemandUnits = MyBase.Columns("DemandUnits")
            Me.columnFrequencyRange = MyBase.Columns("FrequencyRange")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columntxtApplication = New Global.System.Data.DataColumn("txtApplication", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtApplication)
            Me.columntxtAppNotes = New Global.System.Data.DataColumn("txtAppNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtAppNotes)
            Me.columntxtProgramNotes = New Global.System.Data.DataColumn("txtProgramNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtProgramNotes)
            Me.columntxtSerialNumber = New Global.System.Data.DataColumn("txtSerialNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtSerialNumber)
            Me.columnOpMode = New Global.System.Data.DataColumn("OpMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOpMode)
            Me.columnVoltage = New Global.System.Data.DataColumn("Voltage", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoltage)
            Me.columnHorsepower = New Global.System.Data.DataColumn("Horsepower", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHorsepower)
            Me.columnRotationDirection = New Global.System.Data.DataColumn("RotationDirection", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRotationDirection)
            Me.columnRegMode = New Global.System.Data.DataColumn("RegMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRegMode)
            Me.columnGLineDef = New Global.System.Data.DataColumn("GLineDef", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGLineDef)
            Me.columnOLineDef = New Global.System.Data.DataColumn("OLineDef", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOLineDef)
            Me.columnForcedEM = New Global.System.Data.DataColumn("ForcedEM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnForcedEM)
            Me.columnUseAltKs = New Global.System.Data.DataColumn("UseAltKs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUseAltKs)
            Me.columnFieldSelectTaps = New Global.System.Data.DataColumn("FieldSelectTaps", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFieldSelectTaps)
            Me.columnVSpdSlewRate = New Global.System.Data.DataColumn("VSpdSlewRate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVSpdSlewRate)
            Me.columnAltVspdW = New Global.System.Data.DataColumn("AltVspdW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAltVspdW)
            Me.columnHeatPumpPlusAuxHeat = New Global.System.Data.DataColumn("HeatPumpPlusAuxHeat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPumpPlusAuxHeat)
            Me.columnInstantOff = New Global.System.Data.DataColumn("InstantOff", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInstantOff)
            Me.columnDemandUnits = New Global.System.Data.DataColumn("DemandUnits", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDemandUnits)
            Me.columnFrequencyRange = New Global.System.Data.DataColumn("FrequencyRange", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFrequencyRange)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewHeader5P0Row() As Header5P0Row
            Return CType(Me.NewRow,Header5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Header5P0Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Header5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Header5P0RowChanged(Me, New Header5P0RowChangeEvent(CType(e.Row,Header5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Header5P0RowChanging(Me, New Header5P0RowChangeEvent(CType(e.Row,Header5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Header5P0RowDeleted(Me, New Header5P0RowChangeEvent(CType(e.Row,Header5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Header5P0RowDeleting(Me, New Header5P0RowChangeEvent(CType(e.Row,Header5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveHeader5P0Row(ByVal row As Header5P0Row)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As xsd5P0_Config = New xsd5P0_Config()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "Header5P0DataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
        
        Public Overloads Sub AddHeader5P0Row(ByVal userMemory As ECM_Objects.UserMemory5P0)
            AddHeader5P0Row(NewHeader5P0Row().Fill(userMemory))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class Tables5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Tables5P0Row)
        
        Private columnMaxDemand As Global.System.Data.DataColumn
        
        Private columnMaxDemandLabel As Global.System.Data.DataColumn
        
        Private columnValueRange As Global.System.Data.DataColumn
        
        Private columnMin_A As Global.System.Data.DataColumn
        
        Private columnMax_A As Global.System.Data.DataColumn
        
        Private columnCool_A As Global.System.Data.DataColumn
        
        Private columnHeatPump_A As Global.System.Data.DataColumn
        
        Private columnBackUp_A As Global.System.Data.DataColumn
        
        Private columnMin_B As Global.System.Data.DataColumn
        
        Private columnMax_B As Global.System.Data.DataColumn
        
        Private columnCool_B As Global.System.Data.DataColumn
        
        Private columnHeatPump_B As Global.System.Data.DataColumn
        
        Private columnBackUp_B As Global.System.Data.DataColumn
        
        Private columnMin_C As Global.System.Data.DataColumn
        
        Private columnMax_C As Global.System.Data.DataColumn
        
        Private columnCool_C As Global.System.Data.DataColumn
        
        Private columnHeatPump_C As Global.System.Data.DataColumn
        
        Private columnBackUp_C As Global.System.Data.DataColumn
        
        Private columnMin_D As Global.System.Data.DataColumn
        
        Private columnMax_D As Global.System.Data.DataColumn
        
        Private columnCool_D As Global.System.Data.DataColumn
        
        Private columnHeatPump_D As Global.System.Data.DataColumn
        
        Private columnBackUp_D As Global.System.Data.DataColumn
        
        Private columnMin_VSpdTap As Global.System.Data.DataColumn
        
        Private columnMax_VSpdTap As Global.System.Data.DataColumn
        
        Private columnCool_VSpdTap As Global.System.Data.DataColumn
        
        Private columnHeatPump_VSpdTap As Global.System.Data.DataColumn
        
        Private columnBackUp_VSpdTap As Global.System.Data.DataColumn
        
        Private columnMin_TstatTap As Global.System.Data.DataColumn
        
        Private columnMax_TstatTap As Global.System.Data.DataColumn
        
        Private columnCool_TstatTap As Global.System.Data.DataColumn
        
        Private columnHeatPump_TstatTap As Global.System.Data.DataColumn
        
        Private columnBackUp_TstatTap As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Tables5P0"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MaxDemandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxDemand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MaxDemandLabelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxDemandLabel
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ValueRangeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueRange
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_D
            End Get
        End Property
        
    End Class
    
End Class
