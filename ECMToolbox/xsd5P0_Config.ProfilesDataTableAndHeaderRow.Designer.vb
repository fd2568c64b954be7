Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Profiles5p0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Profiles5p0Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnChartImage = New Global.System.Data.DataColumn("ChartImage", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnChartImage)
            Me.columnOpMode = New Global.System.Data.DataColumn("OpMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOpMode)
            Me.columnPreRun = New Global.System.Data.DataColumn("PreRun", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun)
            Me.columnShortRun = New Global.System.Data.DataColumn("ShortRun", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun)
            Me.columnOffDelay = New Global.System.Data.DataColumn("OffDelay", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay)
            Me.columnFieldSelectProfile = New Global.System.Data.DataColumn("FieldSelectProfile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFieldSelectProfile)
            Me.columnCool = New Global.System.Data.DataColumn("Cool", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCool)
            Me.columnEmergency = New Global.System.Data.DataColumn("Emergency", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergency)
            Me.columnHeat = New Global.System.Data.DataColumn("Heat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeat)
            Me.columnHeatPump = New Global.System.Data.DataColumn("HeatPump", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump)
            Me.columnOff = New Global.System.Data.DataColumn("Off", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOff)
            Me.columnMode_A = New Global.System.Data.DataColumn("Mode_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_A)
            Me.columnMode_B = New Global.System.Data.DataColumn("Mode_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_B)
            Me.columnMode_C = New Global.System.Data.DataColumn("Mode_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_C)
            Me.columnMode_D = New Global.System.Data.DataColumn("Mode_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_D)
            Me.columnMode_E = New Global.System.Data.DataColumn("Mode_E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_E)
            Me.columnMode_F = New Global.System.Data.DataColumn("Mode_F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMode_F)
            Me.columnPreRunMinutes_A = New Global.System.Data.DataColumn("PreRunMinutes_A", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_A)
            Me.columnPreRunMinutes_B = New Global.System.Data.DataColumn("PreRunMinutes_B", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_B)
            Me.columnPreRunMinutes_C = New Global.System.Data.DataColumn("PreRunMinutes_C", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_C)
            Me.columnPreRunMinutes_D = New Global.System.Data.DataColumn("PreRunMinutes_D", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_D)
            Me.columnPreRunMinutes_E = New Global.System.Data.DataColumn("PreRunMinutes_E", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_E)
            Me.columnPreRunMinutes_F = New Global.System.Data.DataColumn("PreRunMinutes_F", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRunMinutes_F)
            Me.columnPreRun_A = New Global.System.Data.DataColumn("PreRun_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_A)
            Me.columnPreRun_B = New Global.System.Data.DataColumn("PreRun_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_B)
            Me.columnPreRun_C = New Global.System.Data.DataColumn("PreRun_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_C)
            Me.columnPreRun_D = New Global.System.Data.DataColumn("PreRun_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_D)
            Me.columnPreRun_E = New Global.System.Data.DataColumn("PreRun_E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_E)
            Me.columnPreRun_F = New Global.System.Data.DataColumn("PreRun_F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreRun_F)
            Me.columnShortRunMinutes_A = New Global.System.Data.DataColumn("ShortRunMinutes_A", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_A)
            Me.columnShortRunMinutes_B = New Global.System.Data.DataColumn("ShortRunMinutes_B", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_B)
            Me.columnShortRunMinutes_C = New Global.System.Data.DataColumn("ShortRunMinutes_C", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_C)
            Me.columnShortRunMinutes_D = New Global.System.Data.DataColumn("ShortRunMinutes_D", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_D)
            Me.columnShortRunMinutes_E = New Global.System.Data.DataColumn("ShortRunMinutes_E", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_E)
            Me.columnShortRunMinutes_F = New Global.System.Data.DataColumn("ShortRunMinutes_F", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRunMinutes_F)
            Me.columnShortRun_A = New Global.System.Data.DataColumn("ShortRun_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_A)
            Me.columnShortRun_B = New Global.System.Data.DataColumn("ShortRun_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_B)
            Me.columnShortRun_C = New Global.System.Data.DataColumn("ShortRun_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_C)
            Me.columnShortRun_D = New Global.System.Data.DataColumn("ShortRun_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_D)
            Me.columnShortRun_E = New Global.System.Data.DataColumn("ShortRun_E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_E)
            Me.columnShortRun_F = New Global.System.Data.DataColumn("ShortRun_F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShortRun_F)
            Me.columnOffDelayMinutes_A = New Global.System.Data.DataColumn("OffDelayMinutes_A", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_A)
            Me.columnOffDelayMinutes_B = New Global.System.Data.DataColumn("OffDelayMinutes_B", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_B)
            Me.columnOffDelayMinutes_C = New Global.System.Data.DataColumn("OffDelayMinutes_C", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_C)
            Me.columnOffDelayMinutes_D = New Global.System.Data.DataColumn("OffDelayMinutes_D", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_D)
            Me.columnOffDelayMinutes_E = New Global.System.Data.DataColumn("OffDelayMinutes_E", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_E)
            Me.columnOffDelayMinutes_F = New Global.System.Data.DataColumn("OffDelayMinutes_F", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelayMinutes_F)
            Me.columnOffDelay_A = New Global.System.Data.DataColumn("OffDelay_A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_A)
            Me.columnOffDelay_B = New Global.System.Data.DataColumn("OffDelay_B", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_B)
            Me.columnOffDelay_C = New Global.System.Data.DataColumn("OffDelay_C", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_C)
            Me.columnOffDelay_D = New Global.System.Data.DataColumn("OffDelay_D", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_D)
            Me.columnOffDelay_E = New Global.System.Data.DataColumn("OffDelay_E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_E)
            Me.columnOffDelay_F = New Global.System.Data.DataColumn("OffDelay_F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffDelay_F)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewProfiles5p0Row() As Profiles5p0Row
            Return CType(Me.NewRow,Profiles5p0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Profiles5p0Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Profiles5p0Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Profiles5p0RowChangedEvent) Is Nothing) Then
                RaiseEvent Profiles5p0RowChanged(Me, New Profiles5p0RowChangeEvent(CType(e.Row,Profiles5p0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Profiles5p0RowChangingEvent) Is Nothing) Then
                RaiseEvent Profiles5p0RowChanging(Me, New Profiles5p0RowChangeEvent(CType(e.Row,Profiles5p0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Profiles5p0RowDeletedEvent) Is Nothing) Then
                RaiseEvent Profiles5p0RowDeleted(Me, New Profiles5p0RowChangeEvent(CType(e.Row,Profiles5p0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Profiles5p0RowDeletingEvent) Is Nothing) Then
                RaiseEvent Profiles5p0RowDeleting(Me, New Profiles5p0RowChangeEvent(CType(e.Row,Profiles5p0Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveProfiles5p0Row(ByVal row As Profiles5p0Row)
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
            attribute2.FixedValue = "Profiles5p0DataTable"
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
        
        Public Overloads Sub AddProfiles5p0Row(ByVal ee As ECM_Objects.UserMemory5P0)
            AddProfiles5p0Row(NewProfiles5p0Row().Fill(ee))
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class Header5P0Row
        Inherits Global.System.Data.DataRow
        
        Private tableHeader5P0 As Header5P0DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableHeader5P0 = CType(Me.Table,Header5P0DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property txtApplication() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.txtApplicationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtApplication' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.txtApplicationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property txtAppNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.txtAppNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtAppNotes' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.txtAppNotesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property txtProgramNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.txtProgramNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtProgramNotes' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.txtProgramNotesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property txtSerialNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.txtSerialNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtSerialNumber' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.txtSerialNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OpMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.OpModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OpMode' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.OpModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Voltage() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.VoltageColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voltage' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.VoltageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Horsepower() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.HorsepowerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Horsepower' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.HorsepowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RotationDirection() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.RotationDirectionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RotationDirection' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.RotationDirectionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RegMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.RegModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RegMode' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.RegModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GLineDef() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.GLineDefColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GLineDef' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.GLineDefColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OLineDef() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.OLineDefColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OLineDef' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.OLineDefColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ForcedEM() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.ForcedEMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ForcedEM' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.ForcedEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UseAltKs() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.UseAltKsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UseAltKs' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.UseAltKsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldSelectTaps() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.FieldSelectTapsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldSelectTaps' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.FieldSelectTapsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property VSpdSlewRate() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.VSpdSlewRateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VSpdSlewRate' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.VSpdSlewRateColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
