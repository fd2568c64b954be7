Imports ECM_Objects

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Tables5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Tables5P0Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_VSpdTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_VSpdTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_VSpdTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_VSpdTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_VSpdTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_VSpdTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_VSpdTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_VSpdTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_VSpdTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_VSpdTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Min_TstatTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMin_TstatTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_TstatTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_TstatTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cool_TstatTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool_TstatTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPump_TstatTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump_TstatTap
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackUp_TstatTapColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackUp_TstatTap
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Tables5P0Row
            Get
                Return CType(Me.Rows(index),Tables5P0Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Tables5P0RowChanging As Tables5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Tables5P0RowChanged As Tables5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Tables5P0RowDeleting As Tables5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Tables5P0RowDeleted As Tables5P0RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddTables5P0Row(ByVal row As Tables5P0Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddTables5P0Row( _
                    ByVal MaxDemand As String,  _
                    ByVal MaxDemandLabel As String,  _
                    ByVal ValueRange As String,  _
                    ByVal Min_A As String,  _
                    ByVal Max_A As String,  _
                    ByVal Cool_A As String,  _
                    ByVal HeatPump_A As String,  _
                    ByVal BackUp_A As String,  _
                    ByVal Min_B As String,  _
                    ByVal Max_B As String,  _
                    ByVal Cool_B As String,  _
                    ByVal HeatPump_B As String,  _
                    ByVal BackUp_B As String,  _
                    ByVal Min_C As String,  _
                    ByVal Max_C As String,  _
                    ByVal Cool_C As String,  _
                    ByVal HeatPump_C As String,  _
                    ByVal BackUp_C As String,  _
                    ByVal Min_D As String,  _
                    ByVal Max_D As String,  _
                    ByVal Cool_D As String,  _
                    ByVal HeatPump_D As String,  _
                    ByVal BackUp_D As String,  _
                    ByVal Min_VSpdTap As String,  _
                    ByVal Max_VSpdTap As String,  _
                    ByVal Cool_VSpdTap As String,  _
                    ByVal HeatPump_VSpdTap As String,  _
                    ByVal BackUp_VSpdTap As String,  _
                    ByVal Min_TstatTap As String,  _
                    ByVal Max_TstatTap As String,  _
                    ByVal Cool_TstatTap As String,  _
                    ByVal HeatPump_TstatTap As String,  _
                    ByVal BackUp_TstatTap As String) As Tables5P0Row
            Dim rowTables5P0Row As Tables5P0Row = CType(Me.NewRow,Tables5P0Row)
            Dim columnValuesArray() As Object = New Object() {MaxDemand, MaxDemandLabel, ValueRange, Min_A, Max_A, Cool_A, HeatPump_A, BackUp_A, Min_B, Max_B, Cool_B, HeatPump_B, BackUp_B, Min_C, Max_C, Cool_C, HeatPump_C, BackUp_C, Min_D, Max_D, Cool_D, HeatPump_D, BackUp_D, Min_VSpdTap, Max_VSpdTap, Cool_VSpdTap, HeatPump_VSpdTap, BackUp_VSpdTap, Min_TstatTap, Max_TstatTap, Cool_TstatTap, HeatPump_TstatTap, BackUp_TstatTap}
            rowTables5P0Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowTables5P0Row)
            Return rowTables5P0Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Tables5P0DataTable = CType(MyBase.Clone,Tables5P0DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Tables5P0DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnMaxDemand = MyBase.Columns("MaxDemand")
            Me.columnMaxDemandLabel = MyBase.Columns("MaxDemandLabel")
            Me.columnValueRange = MyBase.Columns("ValueRange")
            Me.columnMin_A = MyBase.Columns("Min_A")
            Me.columnMax_A = MyBase.Columns("Max_A")
            Me.columnCool_A = MyBase.Columns("Cool_A")
            Me.columnHeatPump_A = MyBase.Columns("HeatPump_A")
            Me.columnBackUp_A = MyBase.Columns("BackUp_A")
            Me.columnMin_B = MyBase.Columns("Min_B")
            Me.columnMax_B = MyBase.Columns("Max_B")
            Me.columnCool_B = MyBase.Columns("Cool_B")
            Me.columnHeatPump_B = MyBase.Columns("HeatPump_B")
            Me.columnBackUp_B = MyBase.Columns("BackUp_B")
            Me.columnMin_C = MyBase.Columns("Min_C")
            Me.columnMax_C = MyBase.Columns("Max_C")
            Me.columnCool_C = MyBase.Columns("Cool_C")
            Me.columnHeatPump_C = MyBase.Columns("HeatPump_C")
            Me.columnBackUp_C = MyBase.Columns("BackUp_C")
            Me.columnMin_D = MyBase.Columns("Min_D")
            Me.columnMax_D = MyBase.Columns("Max_D")
            Me.columnCool_D = MyBase.Columns("Cool_D")
            Me.columnHeatPump_D = MyBase.Columns("HeatPump_D")
            Me.columnBackUp_D = MyBase.Columns("BackUp_D")
            Me.columnMin_VSpdTap = MyBase.Columns("Min_VSpdTap")
            Me.columnMax_VSpdTap = MyBase.Columns("Max_VSpdTap")
            Me.columnCool_VSpdTap = MyBase.Columns("Cool_VSpdTap")
            Me.columnHeatPump_VSpdTap = MyBase.Columns("HeatPump_VSpdTap")
            Me.columnBackUp_VSpdTap = MyBase.Columns("BackUp_VSpdTap")
            Me.columnMin_TstatTap = MyBase.Columns("Min_TstatTap")
            Me.columnMax_TstatTap = MyBase.Columns("Max_TstatTap")
            Me.columnCool_TstatTap = MyBase.Columns("Cool_TstatTap")
            Me.columnHeatPump_TstatTap = MyBase.Columns("HeatPump_TstatTap")
            Me.columnBackUp_TstatTap = MyBase.Columns("BackUp_TstatTap")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnMaxDemand = New Global.System.Data.DataColumn("MaxDemand", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxDemand)
            Me.columnMaxDemandLabel = New Global.System.Data.DataColumn("MaxDemandLabel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxDemandLabel)
            Me.columnValueRange = New Global.System.Data.DataColumn("ValueRange", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueRange)
            Me.columnMin_A = New Global.System.Data.DataColumn("Min_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_A)
            Me.columnMax_A = New Global.System.Data.DataColumn("Max_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_A)
            Me.columnCool_A = New Global.System.Data.DataColumn("Cool_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_A)
            Me.columnHeatPump_A = New Global.System.Data.DataColumn("HeatPump_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_A)
            Me.columnBackUp_A = New Global.System.Data.DataColumn("BackUp_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_A)
            Me.columnMin_B = New Global.System.Data.DataColumn("Min_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_B)
            Me.columnMax_B = New Global.System.Data.DataColumn("Max_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_B)
            Me.columnCool_B = New Global.System.Data.DataColumn("Cool_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_B)
            Me.columnHeatPump_B = New Global.System.Data.DataColumn("HeatPump_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_B)
            Me.columnBackUp_B = New Global.System.Data.DataColumn("BackUp_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_B)
            Me.columnMin_C = New Global.System.Data.DataColumn("Min_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_C)
            Me.columnMax_C = New Global.System.Data.DataColumn("Max_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_C)
            Me.columnCool_C = New Global.System.Data.DataColumn("Cool_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_C)
            Me.columnHeatPump_C = New Global.System.Data.DataColumn("HeatPump_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_C)
            Me.columnBackUp_C = New Global.System.Data.DataColumn("BackUp_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_C)
            Me.columnMin_D = New Global.System.Data.DataColumn("Min_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_D)
            Me.columnMax_D = New Global.System.Data.DataColumn("Max_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_D)
            Me.columnCool_D = New Global.System.Data.DataColumn("Cool_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_D)
            Me.columnHeatPump_D = New Global.System.Data.DataColumn("HeatPump_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_D)
            Me.columnBackUp_D = New Global.System.Data.DataColumn("BackUp_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_D)
            Me.columnMin_VSpdTap = New Global.System.Data.DataColumn("Min_VSpdTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_VSpdTap)
            Me.columnMax_VSpdTap = New Global.System.Data.DataColumn("Max_VSpdTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_VSpdTap)
            Me.columnCool_VSpdTap = New Global.System.Data.DataColumn("Cool_VSpdTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_VSpdTap)
            Me.columnHeatPump_VSpdTap = New Global.System.Data.DataColumn("HeatPump_VSpdTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_VSpdTap)
            Me.columnBackUp_VSpdTap = New Global.System.Data.DataColumn("BackUp_VSpdTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_VSpdTap)
            Me.columnMin_TstatTap = New Global.System.Data.DataColumn("Min_TstatTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMin_TstatTap)
            Me.columnMax_TstatTap = New Global.System.Data.DataColumn("Max_TstatTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_TstatTap)
            Me.columnCool_TstatTap = New Global.System.Data.DataColumn("Cool_TstatTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool_TstatTap)
            Me.columnHeatPump_TstatTap = New Global.System.Data.DataColumn("HeatPump_TstatTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_TstatTap)
            Me.columnBackUp_TstatTap = New Global.System.Data.DataColumn("BackUp_TstatTap", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUp_TstatTap)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewTables5P0Row() As Tables5P0Row
            Return CType(Me.NewRow,Tables5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Tables5P0Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Tables5P0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Tables5P0RowChanged(Me, New Tables5P0RowChangeEvent(CType(e.Row,Tables5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Tables5P0RowChanging(Me, New Tables5P0RowChangeEvent(CType(e.Row,Tables5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Tables5P0RowDeleted(Me, New Tables5P0RowChangeEvent(CType(e.Row,Tables5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Tables5P0RowDeleting(Me, New Tables5P0RowChangeEvent(CType(e.Row,Tables5P0Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveTables5P0Row(ByVal row As Tables5P0Row)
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
            attribute2.FixedValue = "Tables5P0DataTable"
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

        Public Overloads Sub AddTables5P0Row(ByVal ee As UserMemory5P0)
            Me.AddTables5P0Row(Me.NewTables5P0Row.Fill(ee))
        End Sub
    End Class
    
End Class
