Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Multipliers5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Multipliers5P0Row)
        
        Private columnHiLimitSpeed As Global.System.Data.DataColumn
        
        Private columnHiLimitRate As Global.System.Data.DataColumn
        
        Private columnKComb As Global.System.Data.DataColumn
        
        Private columnKEM As Global.System.Data.DataColumn
        
        Private columnMaxDemand As Global.System.Data.DataColumn
        
        Private columnMinDemand As Global.System.Data.DataColumn
        
        Private columnMaxDemandLabel As Global.System.Data.DataColumn
        
        Private columnMinDemandLabel As Global.System.Data.DataColumn
        
        Private columnAuxOutput As Global.System.Data.DataColumn
        
        Private columnAuxOutLoSpeed As Global.System.Data.DataColumn
        
        Private columnAuxOutBlink As Global.System.Data.DataColumn
        
        Private columnAuxOutBlinkUnits As Global.System.Data.DataColumn
        
        Private columnKFan As Global.System.Data.DataColumn
        
        Private columnKDeHum As Global.System.Data.DataColumn
        
        Private columnK2SpdHi As Global.System.Data.DataColumn
        
        Private columnK2SpdLo As Global.System.Data.DataColumn
        
        Private columnA1 As Global.System.Data.DataColumn
        
        Private columnA2 As Global.System.Data.DataColumn
        
        Private columnA3 As Global.System.Data.DataColumn
        
        Private columnA4 As Global.System.Data.DataColumn
        
        Private columnCool As Global.System.Data.DataColumn
        
        Private columnEmergency As Global.System.Data.DataColumn
        
        Private columnHeat As Global.System.Data.DataColumn
        
        Private columnHeatPump As Global.System.Data.DataColumn
        
        Private columnEmulate2p3Airflow As Global.System.Data.DataColumn
        
        Private columnOffDutyCycle As Global.System.Data.DataColumn
        
        Private columnMinDutyCycle As Global.System.Data.DataColumn
        
        Private columnOnDutyCycle As Global.System.Data.DataColumn
        
        Private columnMaxDutyCycle As Global.System.Data.DataColumn
        
        Private columnOffDemand As Global.System.Data.DataColumn
        
        Private columnOnDemand As Global.System.Data.DataColumn
        
        Private columnInverted As Global.System.Data.DataColumn
        
        Private columnMotorOffAtZero As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnHiLimitSpeed = New Global.System.Data.DataColumn("HiLimitSpeed", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHiLimitSpeed)
            Me.columnHiLimitRate = New Global.System.Data.DataColumn("HiLimitRate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHiLimitRate)
            Me.columnKComb = New Global.System.Data.DataColumn("KComb", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKComb)
            Me.columnKEM = New Global.System.Data.DataColumn("KEM", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKEM)
            Me.columnMaxDemand = New Global.System.Data.DataColumn("MaxDemand", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxDemand)
            Me.columnMinDemand = New Global.System.Data.DataColumn("MinDemand", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinDemand)
            Me.columnMaxDemandLabel = New Global.System.Data.DataColumn("MaxDemandLabel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxDemandLabel)
            Me.columnMinDemandLabel = New Global.System.Data.DataColumn("MinDemandLabel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinDemandLabel)
            Me.columnAuxOutput = New Global.System.Data.DataColumn("AuxOutput", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuxOutput)
            Me.columnAuxOutLoSpeed = New Global.System.Data.DataColumn("AuxOutLoSpeed", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuxOutLoSpeed)
            Me.columnAuxOutBlink = New Global.System.Data.DataColumn("AuxOutBlink", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuxOutBlink)
            Me.columnAuxOutBlinkUnits = New Global.System.Data.DataColumn("AuxOutBlinkUnits", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuxOutBlinkUnits)
            Me.columnKFan = New Global.System.Data.DataColumn("KFan", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKFan)
            Me.columnKDeHum = New Global.System.Data.DataColumn("KDeHum", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKDeHum)
            Me.columnK2SpdHi = New Global.System.Data.DataColumn("K2SpdHi", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnK2SpdHi)
            Me.columnK2SpdLo = New Global.System.Data.DataColumn("K2SpdLo", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnK2SpdLo)
            Me.columnA1 = New Global.System.Data.DataColumn("A1", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnA1)
            Me.columnA2 = New Global.System.Data.DataColumn("A2", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnA2)
            Me.columnA3 = New Global.System.Data.DataColumn("A3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnA3)
            Me.columnA4 = New Global.System.Data.DataColumn("A4", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnA4)
            Me.columnCool = New Global.System.Data.DataColumn("Cool", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool)
            Me.columnEmergency = New Global.System.Data.DataColumn("Emergency", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergency)
            Me.columnHeat = New Global.System.Data.DataColumn("Heat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeat)
            Me.columnHeatPump = New Global.System.Data.DataColumn("HeatPump", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump)
            Me.columnEmulate2p3Airflow = New Global.System.Data.DataColumn("Emulate2p3Airflow", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmulate2p3Airflow)
            Me.columnOffDutyCycle = New Global.System.Data.DataColumn("OffDutyCycle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDutyCycle)
            Me.columnMinDutyCycle = New Global.System.Data.DataColumn("MinDutyCycle", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinDutyCycle)
            Me.columnOnDutyCycle = New Global.System.Data.DataColumn("OnDutyCycle", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOnDutyCycle)
            Me.columnMaxDutyCycle = New Global.System.Data.DataColumn("MaxDutyCycle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxDutyCycle)
            Me.columnOffDemand = New Global.System.Data.DataColumn("OffDemand", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDemand)
            Me.columnOnDemand = New Global.System.Data.DataColumn("OnDemand", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOnDemand)
            Me.columnInverted = New Global.System.Data.DataColumn("Inverted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInverted)
            Me.columnMotorOffAtZero = New Global.System.Data.DataColumn("MotorOffAtZero", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMotorOffAtZero)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewMultipliers5P0Row() As Multipliers5P0Row
            Return CType(Me.NewRow,Multipliers5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Multipliers5P0Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Multipliers5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Multipliers5P0RowChangedEvent) Is Nothing) Then
                RaiseEvent Multipliers5P0RowChanged(Me, New Multipliers5P0RowChangeEvent(CType(e.Row,Multipliers5P0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Multipliers5P0RowChangingEvent) Is Nothing) Then
                RaiseEvent Multipliers5P0RowChanging(Me, New Multipliers5P0RowChangeEvent(CType(e.Row,Multipliers5P0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Multipliers5P0RowDeletedEvent) Is Nothing) Then
                RaiseEvent Multipliers5P0RowDeleted(Me, New Multipliers5P0RowChangeEvent(CType(e.Row,Multipliers5P0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Multipliers5P0RowDeletingEvent) Is Nothing) Then
                RaiseEvent Multipliers5P0RowDeleting(Me, New Multipliers5P0RowChangeEvent(CType(e.Row,Multipliers5P0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveMultipliers5P0Row(ByVal row As Multipliers5P0Row)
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
            attribute2.FixedValue = "Multipliers5P0DataTable"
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
        
        Public Sub AddMultipliers5P0Row(ByVal userMemory As Global.ECM_Objects.UserMemory5P0)
            AddMultipliers5P0Row(NewMultipliers5P0Row().Fill(userMemory))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class AdjustFactors5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of AdjustFactors5P0Row)
        
        Private columnTestMode As Global.System.Data.DataColumn
        
        Private columnVariableSpeed_High As Global.System.Data.DataColumn
        
        Private columnFanOnly_High As Global.System.Data.DataColumn
        
        Private columnNormalHumidity_High As Global.System.Data.DataColumn
        
        Private columnHighHumidity_High As Global.System.Data.DataColumn
        
        Private columnHeatPump_High As Global.System.Data.DataColumn
        
        Private columnBackUpHeat_High As Global.System.Data.DataColumn
        
        Private columnVariableSpeed_Normal As Global.System.Data.DataColumn
        
        Private columnFanOnly_Normal As Global.System.Data.DataColumn
        
        Private columnNormalHumidity_Normal As Global.System.Data.DataColumn
        
        Private columnHighHumidity_Normal As Global.System.Data.DataColumn
        
        Private columnHeatPump_Normal As Global.System.Data.DataColumn
        
        Private columnBackUpHeat_Normal As Global.System.Data.DataColumn
        
        Private columnVariableSpeed_Low As Global.System.Data.DataColumn
        
        Private columnFanOnly_Low As Global.System.Data.DataColumn
        
        Private columnNormalHumidity_Low As Global.System.Data.DataColumn
        
        Private columnHighHumidity_Low As Global.System.Data.DataColumn
        
        Private columnHeatPump_Low As Global.System.Data.DataColumn
        
        Private columnBackUpHeat_Low As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "AdjustFactors5P0"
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
        Public ReadOnly Property TestModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTestMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VariableSpeed_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVariableSpeed_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FanOnly_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFanOnly_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NormalHumidity_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormalHumidity_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HighHumidity_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHighHumidity_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUpHeat_HighColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUpHeat_High
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VariableSpeed_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVariableSpeed_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FanOnly_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFanOnly_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NormalHumidity_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormalHumidity_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HighHumidity_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHighHumidity_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUpHeat_NormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUpHeat_Normal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VariableSpeed_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVariableSpeed_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FanOnly_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFanOnly_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NormalHumidity_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormalHumidity_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HighHumidity_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHighHumidity_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUpHeat_LowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUpHeat_Low
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As AdjustFactors5P0Row
            Get
                Return CType(Me.Rows(index),AdjustFactors5P0Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event AdjustFactors5P0RowChanging As AdjustFactors5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event AdjustFactors5P0RowChanged As AdjustFactors5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event AdjustFactors5P0RowDeleting As AdjustFactors5P0RowChangeEventHandler
        
    End Class
    
End Class
