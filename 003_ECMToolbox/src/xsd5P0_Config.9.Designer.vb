Option Strict Off
Option Explicit On

Imports ECM_Objects

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("xsd5P0_Config"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Private tableHeader5P0 As Header5P0DataTable
    
    Private tableTables5P0 As Tables5P0DataTable
    
    Private tableMultipliers5P0 As Multipliers5P0DataTable
    
    Private tableAdjustFactors5P0 As AdjustFactors5P0DataTable
    
    Private tableProfiles5p0 As Profiles5p0DataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Header5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Header5P0DataTable(ds.Tables("Header5P0")))
            End If
            If (Not (ds.Tables("Tables5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Tables5P0DataTable(ds.Tables("Tables5P0")))
            End If
            If (Not (ds.Tables("Multipliers5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Multipliers5P0DataTable(ds.Tables("Multipliers5P0")))
            End If
            If (Not (ds.Tables("AdjustFactors5P0")) Is Nothing) Then
                MyBase.Tables.Add(New AdjustFactors5P0DataTable(ds.Tables("AdjustFactors5P0")))
            End If
            If (Not (ds.Tables("Profiles5p0")) Is Nothing) Then
                MyBase.Tables.Add(New Profiles5p0DataTable(ds.Tables("Profiles5p0")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Header5P0() As Header5P0DataTable
        Get
            Return Me.tableHeader5P0
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Tables5P0() As Tables5P0DataTable
        Get
            Return Me.tableTables5P0
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Multipliers5P0() As Multipliers5P0DataTable
        Get
            Return Me.tableMultipliers5P0
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AdjustFactors5P0() As AdjustFactors5P0DataTable
        Get
            Return Me.tableAdjustFactors5P0
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Profiles5p0() As Profiles5p0DataTable
        Get
            Return Me.tableProfiles5p0
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As xsd5P0_Config = CType(MyBase.Clone,xsd5P0_Config)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Header5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Header5P0DataTable(ds.Tables("Header5P0")))
            End If
            If (Not (ds.Tables("Tables5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Tables5P0DataTable(ds.Tables("Tables5P0")))
            End If
            If (Not (ds.Tables("Multipliers5P0")) Is Nothing) Then
                MyBase.Tables.Add(New Multipliers5P0DataTable(ds.Tables("Multipliers5P0")))
            End If
            If (Not (ds.Tables("AdjustFactors5P0")) Is Nothing) Then
                MyBase.Tables.Add(New AdjustFactors5P0DataTable(ds.Tables("AdjustFactors5P0")))
            End If
            If (Not (ds.Tables("Profiles5p0")) Is Nothing) Then
                MyBase.Tables.Add(New Profiles5p0DataTable(ds.Tables("Profiles5p0")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableHeader5P0 = CType(MyBase.Tables("Header5P0"),Header5P0DataTable)
        If (initTable = true) Then
            If (Not (Me.tableHeader5P0) Is Nothing) Then
                Me.tableHeader5P0.InitVars
            End If
        End If
        Me.tableTables5P0 = CType(MyBase.Tables("Tables5P0"),Tables5P0DataTable)
        If (initTable = true) Then
            If (Not (Me.tableTables5P0) Is Nothing) Then
                Me.tableTables5P0.InitVars
            End If
        End If
        Me.tableMultipliers5P0 = CType(MyBase.Tables("Multipliers5P0"),Multipliers5P0DataTable)
        If (initTable = true) Then
            If (Not (Me.tableMultipliers5P0) Is Nothing) Then
                Me.tableMultipliers5P0.InitVars
            End If
        End If
        Me.tableAdjustFactors5P0 = CType(MyBase.Tables("AdjustFactors5P0"),AdjustFactors5P0DataTable)
        If (initTable = true) Then
            If (Not (Me.tableAdjustFactors5P0) Is Nothing) Then
                Me.tableAdjustFactors5P0.InitVars
            End If
        End If
        Me.tableProfiles5p0 = CType(MyBase.Tables("Profiles5p0"),Profiles5p0DataTable)
        If (initTable = true) Then
            If (Not (Me.tableProfiles5p0) Is Nothing) Then
                Me.tableProfiles5p0.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "xsd5P0_Config"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xsd5P0_Config.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableHeader5P0 = New Header5P0DataTable()
        MyBase.Tables.Add(Me.tableHeader5P0)
        Me.tableTables5P0 = New Tables5P0DataTable()
        MyBase.Tables.Add(Me.tableTables5P0)
        Me.tableMultipliers5P0 = New Multipliers5P0DataTable()
        MyBase.Tables.Add(Me.tableMultipliers5P0)
        Me.tableAdjustFactors5P0 = New AdjustFactors5P0DataTable()
        MyBase.Tables.Add(Me.tableAdjustFactors5P0)
        Me.tableProfiles5p0 = New Profiles5p0DataTable()
        MyBase.Tables.Add(Me.tableProfiles5p0)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeHeader5P0() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeTables5P0() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeMultipliers5P0() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeAdjustFactors5P0() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeProfiles5p0() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As xsd5P0_Config = New xsd5P0_Config()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub Header5P0RowChangeEventHandler(ByVal sender As Object, ByVal e As Header5P0RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub Tables5P0RowChangeEventHandler(ByVal sender As Object, ByVal e As Tables5P0RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub Multipliers5P0RowChangeEventHandler(ByVal sender As Object, ByVal e As Multipliers5P0RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub AdjustFactors5P0RowChangeEventHandler(ByVal sender As Object, ByVal e As AdjustFactors5P0RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub Profiles5p0RowChangeEventHandler(ByVal sender As Object, ByVal e As Profiles5p0RowChangeEvent)
    
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class Header5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Header5P0Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Header5P0"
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
        Public ReadOnly Property txtApplicationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtApplication
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property txtAppNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtAppNotes
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property txtProgramNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtProgramNotes
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property txtSerialNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtSerialNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OpModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOpMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VoltageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVoltage
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HorsepowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHorsepower
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RotationDirectionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRotationDirection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RegModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRegMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GLineDefColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGLineDef
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OLineDefColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOLineDef
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ForcedEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnForcedEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UseAltKsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUseAltKs
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FieldSelectTapsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFieldSelectTaps
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VSpdSlewRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVSpdSlewRate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AltVspdWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAltVspdW
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPumpPlusAuxHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPumpPlusAuxHeat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property InstantOffColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInstantOff
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DemandUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDemandUnits
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FrequencyRangeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFrequencyRange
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Header5P0Row
            Get
                Return CType(Me.Rows(index),Header5P0Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Header5P0RowChanging As Header5P0RowChangeEventHandler
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class Multipliers5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Multipliers5P0Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Multipliers5P0"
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
        Public ReadOnly Property HiLimitSpeedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHiLimitSpeed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HiLimitRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHiLimitRate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KCombColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKComb
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MaxDemandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxDemand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MinDemandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMinDemand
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
        Public ReadOnly Property MinDemandLabelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMinDemandLabel
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AuxOutputColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuxOutput
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AuxOutLoSpeedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuxOutLoSpeed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AuxOutBlinkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuxOutBlink
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AuxOutBlinkUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuxOutBlinkUnits
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KFanColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKFan
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KDeHumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKDeHum
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property K2SpdHiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnK2SpdHi
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property K2SpdLoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnK2SpdLo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property A1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnA1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property A2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnA2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property A3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnA3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property A4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnA4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CoolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EmergencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergency
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HeatPumpColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Emulate2p3AirflowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmulate2p3Airflow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDutyCycleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDutyCycle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MinDutyCycleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMinDutyCycle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OnDutyCycleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOnDutyCycle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MaxDutyCycleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxDutyCycle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDemandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDemand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OnDemandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOnDemand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property InvertedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInverted
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MotorOffAtZeroColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMotorOffAtZero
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Multipliers5P0Row
            Get
                Return CType(Me.Rows(index),Multipliers5P0Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Multipliers5P0RowChanging As Multipliers5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Multipliers5P0RowChanged As Multipliers5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Multipliers5P0RowDeleting As Multipliers5P0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Multipliers5P0RowDeleted As Multipliers5P0RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub AddMultipliers5P0Row(ByVal row As Multipliers5P0Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function AddMultipliers5P0Row( _
                    ByVal HiLimitSpeed As Short,  _
                    ByVal HiLimitRate As String,  _
                    ByVal KComb As Double,  _
                    ByVal KEM As Double,  _
                    ByVal MaxDemand As Single,  _
                    ByVal MinDemand As Single,  _
                    ByVal MaxDemandLabel As String,  _
                    ByVal MinDemandLabel As String,  _
                    ByVal AuxOutput As String,  _
                    ByVal AuxOutLoSpeed As Short,  _
                    ByVal AuxOutBlink As Short,  _
                    ByVal AuxOutBlinkUnits As String,  _
                    ByVal KFan As Double,  _
                    ByVal KDeHum As Single,  _
                    ByVal K2SpdHi As Single,  _
                    ByVal K2SpdLo As Single,  _
                    ByVal A1 As Double,  _
                    ByVal A2 As Double,  _
                    ByVal A3 As String,  _
                    ByVal A4 As Double,  _
                    ByVal Cool As String,  _
                    ByVal Emergency As String,  _
                    ByVal Heat As String,  _
                    ByVal HeatPump As String,  _
                    ByVal Emulate2p3Airflow As Boolean,  _
                    ByVal OffDutyCycle As String,  _
                    ByVal MinDutyCycle As Double,  _
                    ByVal OnDutyCycle As Double,  _
                    ByVal MaxDutyCycle As String,  _
                    ByVal OffDemand As Short,  _
                    ByVal OnDemand As Short,  _
                    ByVal Inverted As Boolean,  _
                    ByVal MotorOffAtZero As Boolean) As Multipliers5P0Row
            Dim rowMultipliers5P0Row As Multipliers5P0Row = CType(Me.NewRow,Multipliers5P0Row)
            Dim columnValuesArray() As Object = New Object() {HiLimitSpeed, HiLimitRate, KComb, KEM, MaxDemand, MinDemand, MaxDemandLabel, MinDemandLabel, AuxOutput, AuxOutLoSpeed, AuxOutBlink, AuxOutBlinkUnits, KFan, KDeHum, K2SpdHi, K2SpdLo, A1, A2, A3, A4, Cool, Emergency, Heat, HeatPump, Emulate2p3Airflow, OffDutyCycle, MinDutyCycle, OnDutyCycle, MaxDutyCycle, OffDemand, OnDemand, Inverted, MotorOffAtZero}
            rowMultipliers5P0Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowMultipliers5P0Row)
            Return rowMultipliers5P0Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Multipliers5P0DataTable = CType(MyBase.Clone,Multipliers5P0DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Multipliers5P0DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnHiLimitSpeed = MyBase.Columns("HiLimitSpeed")
            Me.columnHiLimitRate = MyBase.Columns("HiLimitRate")
            Me.columnKComb = MyBase.Columns("KComb")
            Me.columnKEM = MyBase.Columns("KEM")
            Me.columnMaxDemand = MyBase.Columns("MaxDemand")
            Me.columnMinDemand = MyBase.Columns("MinDemand")
            Me.columnMaxDemandLabel = MyBase.Columns("MaxDemandLabel")
            Me.columnMinDemandLabel = MyBase.Columns("MinDemandLabel")
            Me.columnAuxOutput = MyBase.Columns("AuxOutput")
            Me.columnAuxOutLoSpeed = MyBase.Columns("AuxOutLoSpeed")
            Me.columnAuxOutBlink = MyBase.Columns("AuxOutBlink")
            Me.columnAuxOutBlinkUnits = MyBase.Columns("AuxOutBlinkUnits")
            Me.columnKFan = MyBase.Columns("KFan")
            Me.columnKDeHum = MyBase.Columns("KDeHum")
            Me.columnK2SpdHi = MyBase.Columns("K2SpdHi")
            Me.columnK2SpdLo = MyBase.Columns("K2SpdLo")
            Me.columnA1 = MyBase.Columns("A1")
            Me.columnA2 = MyBase.Columns("A2")
            Me.columnA3 = MyBase.Columns("A3")
            Me.columnA4 = MyBase.Columns("A4")
            Me.columnCool = MyBase.Columns("Cool")
            Me.columnEmergency = MyBase.Columns("Emergency")
            Me.columnHeat = MyBase.Columns("Heat")
            Me.columnHeatPump = MyBase.Columns("HeatPump")
            Me.columnEmulate2p3Airflow = MyBase.Columns("Emulate2p3Airflow")
            Me.columnOffDutyCycle = MyBase.Columns("OffDutyCycle")
            Me.columnMinDutyCycle = MyBase.Columns("MinDutyCycle")
            Me.columnOnDutyCycle = MyBase.Columns("OnDutyCycle")
            Me.columnMaxDutyCycle = MyBase.Columns("MaxDutyCycle")
            Me.columnOffDemand = MyBase.Columns("OffDemand")
            Me.columnOnDemand = MyBase.Columns("OnDemand")
            Me.columnInverted = MyBase.Columns("Inverted")
            Me.columnMotorOffAtZero = MyBase.Columns("MotorOffAtZero")
        End Sub
        
    End Class
    
    Partial Public Class Header5P0Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AltVspdW() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.AltVspdWColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AltVspdW' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.AltVspdWColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPumpPlusAuxHeat() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.HeatPumpPlusAuxHeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPumpPlusAuxHeat' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.HeatPumpPlusAuxHeatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property InstantOff() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.InstantOffColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'InstantOff' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.InstantOffColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DemandUnits() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.DemandUnitsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DemandUnits' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.DemandUnitsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FrequencyRange() As String
            Get
                Try 
                    Return CType(Me(Me.tableHeader5P0.FrequencyRangeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FrequencyRange' in table 'Header5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableHeader5P0.FrequencyRangeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IstxtApplicationNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.txtApplicationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SettxtApplicationNull()
            Me(Me.tableHeader5P0.txtApplicationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IstxtAppNotesNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.txtAppNotesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SettxtAppNotesNull()
            Me(Me.tableHeader5P0.txtAppNotesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IstxtProgramNotesNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.txtProgramNotesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SettxtProgramNotesNull()
            Me(Me.tableHeader5P0.txtProgramNotesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IstxtSerialNumberNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.txtSerialNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SettxtSerialNumberNull()
            Me(Me.tableHeader5P0.txtSerialNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOpModeNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.OpModeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOpModeNull()
            Me(Me.tableHeader5P0.OpModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsVoltageNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.VoltageColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetVoltageNull()
            Me(Me.tableHeader5P0.VoltageColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHorsepowerNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.HorsepowerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHorsepowerNull()
            Me(Me.tableHeader5P0.HorsepowerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRotationDirectionNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.RotationDirectionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRotationDirectionNull()
            Me(Me.tableHeader5P0.RotationDirectionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRegModeNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.RegModeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRegModeNull()
            Me(Me.tableHeader5P0.RegModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsGLineDefNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.GLineDefColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetGLineDefNull()
            Me(Me.tableHeader5P0.GLineDefColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOLineDefNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.OLineDefColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOLineDefNull()
            Me(Me.tableHeader5P0.OLineDefColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsForcedEMNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.ForcedEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetForcedEMNull()
            Me(Me.tableHeader5P0.ForcedEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUseAltKsNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.UseAltKsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUseAltKsNull()
            Me(Me.tableHeader5P0.UseAltKsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldSelectTapsNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.FieldSelectTapsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldSelectTapsNull()
            Me(Me.tableHeader5P0.FieldSelectTapsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsVSpdSlewRateNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.VSpdSlewRateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetVSpdSlewRateNull()
            Me(Me.tableHeader5P0.VSpdSlewRateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAltVspdWNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.AltVspdWColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAltVspdWNull()
            Me(Me.tableHeader5P0.AltVspdWColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPumpPlusAuxHeatNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.HeatPumpPlusAuxHeatColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPumpPlusAuxHeatNull()
            Me(Me.tableHeader5P0.HeatPumpPlusAuxHeatColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsInstantOffNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.InstantOffColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetInstantOffNull()
            Me(Me.tableHeader5P0.InstantOffColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsDemandUnitsNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.DemandUnitsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetDemandUnitsNull()
            Me(Me.tableHeader5P0.DemandUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFrequencyRangeNull() As Boolean
            Return Me.IsNull(Me.tableHeader5P0.FrequencyRangeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFrequencyRangeNull()
            Me(Me.tableHeader5P0.FrequencyRangeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fills the configuration columns with the texts the 5.0 configuration screen shows. The
        ''' application and note columns are left to the caller.
        ''' </summary>
        Public Function Fill(ByVal ee As ECM_Objects.UserMemory5P0) As Header5P0Row
            Me.txtSerialNumber = ee.SerialNumberAsBase36

            Select Case ee.OpMode
                Case UserMemory.OperatingMode.Thermostat : Me.OpMode = "Thermostat-Controlled"
                Case UserMemory.OperatingMode.Variable_With_Enable : Me.OpMode = "Variable Speed w/ Enable"
                Case UserMemory.OperatingMode.Variable_Without_Enable : Me.OpMode = "Variable Speed w/o Enable"
                Case UserMemory.OperatingMode.Autoswitch : Me.OpMode = "Autoswitch"
                Case Else : Me.OpMode = "No Run"
            End Select

            If ee.ProgramExpectedVoltage(True, "") = "277v" Then
                Me.Voltage = "120v/240v/277v"
            Else
                Me.Voltage = "120v/240v"
            End If

            Select Case ee.Horsepower
                Case UserMemory.HP.OneThird : Me.Horsepower = "1/3"
                Case UserMemory.HP.OneThirdSpecial : Me.Horsepower = "1/3 Up to 2700 RPM (15 Oz-Ft)"
                Case UserMemory.HP.OneHalf : Me.Horsepower = "1/2"
                Case UserMemory.HP.ThreeQuarter : Me.Horsepower = "3/4"
                Case UserMemory.HP.ThreeQuarterSpecial : Me.Horsepower = "3/4 Up to 1050 RPM (64 Oz-Ft)"
                Case UserMemory.HP.One : Me.Horsepower = "1"
                Case UserMemory.HP.OneExtraSpecial : Me.Horsepower = "1 Up to 1200 RPM (75 Oz-Ft)"
                Case UserMemory.HP.OneSpecial : Me.Horsepower = "1 Up to 2000 RPM (41 Oz-Ft)"
                Case Else : Me.Horsepower = ""
            End Select

            If ee.Rotation = UserMemory.Rotation_Direction.CCW Then
                Me.RotationDirection = "CCW"
            Else
                Me.RotationDirection = "CW"
            End If

            ' Speed regulation is shown as Torque, as on the configuration screen.
            If ee.RegMode = UserMemory.RegulationMode.Airflow Then
                Me.RegMode = "Airflow"
            Else
                Me.RegMode = "Torque"
            End If

            Me.GLineDef = If(ee.LineG = UserMemory.Line_Master_Mode.Master, "Master", "Non-Master")
            Me.OLineDef = If(ee.LineO = UserMemory.Function_Mode.Heat_Pump_Mode, "Heat Pump", "Cool")
            Me.ForcedEM = If(ee.ForcedEMMode, "Yes", "No")
            Me.UseAltKs = If(ee.AltKMultipliers, "Yes", "No")
            Me.FieldSelectTaps = If(ee.FieldSelectTaps = UserMemory.Field_Select_Tap.ICM2_OR_ALL_TAP, "ICM2+", "ICM1")
            Me.VSpdSlewRate = If(ee.VSpdSlewRateOn, "Same as Cool", "None")

            Select Case ee.VSpdAlternateW
                Case UserMemory.Alternate_W_Mode.Heat_Pump_Cool_Delay_Mode : Me.AltVspdW = "Heat Pump / Cool Delay"
                Case UserMemory.Alternate_W_Mode.Back : Me.AltVspdW = "Back"
                Case Else : Me.AltVspdW = "Normal (Min/Max)"
            End Select

            Me.HeatPumpPlusAuxHeat = If(ee.HeatPumpAuxiliaryHeat, "Use Backup Table Only", "Use > of Back OR HP Tables")
            Me.InstantOff = If(ee.VSpdInstantOff, "Yes", "No")

            Select Case ee.DemandUnits
                Case UserMemory.UnitsType.Percent : Me.DemandUnits = "Percent"
                Case UserMemory.UnitsType.Metric : Me.DemandUnits = "Metric"
                Case Else : Me.DemandUnits = "English"
            End Select

            Me.FrequencyRange = If(ee.PWMFrequencyRange = UserMemory.PWM_Frequency_Range.Hertz_50_Hz, "70 - 110 Hz", "70 - 93 Hz")
            Return Me
        End Function
        
    End Class
    
    Partial Public Class Tables5P0Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTables5P0 = CType(Me.Table,Tables5P0DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MaxDemand() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.MaxDemandColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxDemand' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.MaxDemandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MaxDemandLabel() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.MaxDemandLabelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxDemandLabel' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.MaxDemandLabelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ValueRange() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.ValueRangeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueRange' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.ValueRangeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Min_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.Min_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Min_A' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.Min_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Max_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.Max_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Max_A' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.Max_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Cool_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.Cool_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cool_A' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.Cool_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.HeatPump_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump_A' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.HeatPump_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BackUp_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.BackUp_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BackUp_A' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.BackUp_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Min_B() As String
            Get
                Try 
                    Return CType(Me(Me.tableTables5P0.Min_BColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Min_B' in table 'Tables5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTables5P0.Min_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUp_CNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.BackUp_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUp_CNull()
            Me(Me.tableTables5P0.BackUp_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMin_DNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Min_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMin_DNull()
            Me(Me.tableTables5P0.Min_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMax_DNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Max_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMax_DNull()
            Me(Me.tableTables5P0.Max_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCool_DNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Cool_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCool_DNull()
            Me(Me.tableTables5P0.Cool_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_DNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.HeatPump_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_DNull()
            Me(Me.tableTables5P0.HeatPump_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUp_DNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.BackUp_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUp_DNull()
            Me(Me.tableTables5P0.BackUp_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMin_VSpdTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Min_VSpdTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMin_VSpdTapNull()
            Me(Me.tableTables5P0.Min_VSpdTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMax_VSpdTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Max_VSpdTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMax_VSpdTapNull()
            Me(Me.tableTables5P0.Max_VSpdTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCool_VSpdTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Cool_VSpdTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCool_VSpdTapNull()
            Me(Me.tableTables5P0.Cool_VSpdTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_VSpdTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.HeatPump_VSpdTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_VSpdTapNull()
            Me(Me.tableTables5P0.HeatPump_VSpdTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUp_VSpdTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.BackUp_VSpdTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUp_VSpdTapNull()
            Me(Me.tableTables5P0.BackUp_VSpdTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMin_TstatTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Min_TstatTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMin_TstatTapNull()
            Me(Me.tableTables5P0.Min_TstatTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMax_TstatTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Max_TstatTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMax_TstatTapNull()
            Me(Me.tableTables5P0.Max_TstatTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCool_TstatTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.Cool_TstatTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCool_TstatTapNull()
            Me(Me.tableTables5P0.Cool_TstatTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_TstatTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.HeatPump_TstatTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_TstatTapNull()
            Me(Me.tableTables5P0.HeatPump_TstatTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUp_TstatTapNull() As Boolean
            Return Me.IsNull(Me.tableTables5P0.BackUp_TstatTapColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUp_TstatTapNull()
            Me(Me.tableTables5P0.BackUp_TstatTapColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fills the demand table as the 5.0 Tables screen shows it: taps A to D in display units
        ''' (or as K multipliers in the Min and Max columns when AltKMultipliers is on), then the
        ''' VSpd and Tstat tap assignments.
        ''' </summary>
        Public Function Fill(ByVal ee As ECM_Objects.UserMemory5P0) As Tables5P0Row
            Dim units As String = String.Empty
            Select Case ee.DemandUnits
                Case UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percentage : units = "%"
                Case UserMemory.UnitsType.English
                    If ee.RegMode = UserMemory.RegulationMode.Airflow Then units = "ft^3/min"
                    If ee.RegMode = UserMemory.RegulationMode.Torque Then units = "oz-ft"
                Case UserMemory.UnitsType.Metric
                    If ee.RegMode = UserMemory.RegulationMode.Airflow Then units = "m^3/hr"
                    If ee.RegMode = UserMemory.RegulationMode.Torque Then units = "Nm"
            End Select

            Dim maxDemand As Double = If(ee.RegMode = UserMemory.RegulationMode.Airflow, ee.AirflowDemandMax, ee.DemandMax)
            Dim maxEntry As Short = Convert.ToInt16(ee.ConvertDemand(CShort(maxDemand), UserMemory.UnitsType.Metric, ee.DemandUnits))
            Me.MaxDemand = (maxEntry.ToString() & " " & units).Trim()
            Me.MaxDemandLabel = If(ee.RegMode = UserMemory.RegulationMode.Airflow, "Max Airflow Demand:", "Max Torque Demand:")
            Me.ValueRange = String.Format("0 - {0} {1}", maxEntry, units).Trim()

            Dim taps() As UserMemory.Tap = {UserMemory.Tap.TapA, UserMemory.Tap.TapB, UserMemory.Tap.TapC, UserMemory.Tap.TapD}
            Dim letters() As String = {"A", "B", "C", "D"}
            Dim modes() As UserMemory.Demand_Mode = {UserMemory.Demand_Mode.Min_AltK2SpdLo, UserMemory.Demand_Mode.Max_KEm, _
                                                     UserMemory.Demand_Mode.Cool, UserMemory.Demand_Mode.HP, UserMemory.Demand_Mode.BU}
            Dim names() As String = {"Min_", "Max_", "Cool_", "HeatPump_", "BackUp_"}
            For t As Integer = 0 To taps.Length - 1
                For m As Integer = 0 To modes.Length - 1
                    Dim demandInByte As Short = CShort(ee.Demand(taps(t), modes(m)))
                    Dim text As String
                    If ee.AltKMultipliers AndAlso m <= 1 Then
                        text = (demandInByte / &H80).ToString("0.##")
                    Else
                        Dim demandInDisp As Double = ee.ConvertDemand(ee.ProperDemand(demandInByte), UserMemory.UnitsType.Metric, ee.DemandUnits)
                        text = demandInDisp.ToString(If(ee.RegMode = UserMemory.RegulationMode.Torque, "0.##", "0"))
                    End If
                    Me(names(m) & letters(t)) = text
                Next
            Next

            Me.Min_VSpdTap = ee.MinVSpdTap.ToString()
            Me.Max_VSpdTap = ee.MaxVSpdTap.ToString()
            Me.Cool_VSpdTap = ee.CoolVSpdTap.ToString()
            Me.HeatPump_VSpdTap = ee.HeatPumpVSpdTap.ToString()
            Me.BackUp_VSpdTap = ee.BackupVSpdTap.ToString()
            Me.Min_TstatTap = ee.MinTstatTap.ToString()
            Me.Max_TstatTap = ee.MaxTstatTap.ToString()
            Me.Cool_TstatTap = ee.CoolTstatTap.ToString()
            Me.HeatPump_TstatTap = ee.HeatPumpTstatTap.ToString()
            Me.BackUp_TstatTap = ee.BackupTstatTap.ToString()
            Return Me
        End Function
        
    End Class
    
    Partial Public Class Multipliers5P0Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMultipliers5P0 = CType(Me.Table,Multipliers5P0DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HiLimitSpeed() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.HiLimitSpeedColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HiLimitSpeed' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.HiLimitSpeedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HiLimitRate() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.HiLimitRateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HiLimitRate' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.HiLimitRateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property KComb() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.KCombColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KComb' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.KCombColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property KEM() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.KEMColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KEM' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.KEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MaxDemand() As Single
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MaxDemandColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxDemand' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MaxDemandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAuxOutBlinkUnitsNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.AuxOutBlinkUnitsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAuxOutBlinkUnitsNull()
            Me(Me.tableMultipliers5P0.AuxOutBlinkUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsKFanNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.KFanColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetKFanNull()
            Me(Me.tableMultipliers5P0.KFanColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsKDeHumNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.KDeHumColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetKDeHumNull()
            Me(Me.tableMultipliers5P0.KDeHumColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsK2SpdHiNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.K2SpdHiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetK2SpdHiNull()
            Me(Me.tableMultipliers5P0.K2SpdHiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsK2SpdLoNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.K2SpdLoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetK2SpdLoNull()
            Me(Me.tableMultipliers5P0.K2SpdLoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsA1Null() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.A1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetA1Null()
            Me(Me.tableMultipliers5P0.A1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsA2Null() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.A2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetA2Null()
            Me(Me.tableMultipliers5P0.A2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsA3Null() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.A3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetA3Null()
            Me(Me.tableMultipliers5P0.A3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsA4Null() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.A4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetA4Null()
            Me(Me.tableMultipliers5P0.A4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCoolNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.CoolColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCoolNull()
            Me(Me.tableMultipliers5P0.CoolColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEmergencyNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.EmergencyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEmergencyNull()
            Me(Me.tableMultipliers5P0.EmergencyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.HeatColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatNull()
            Me(Me.tableMultipliers5P0.HeatColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPumpNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.HeatPumpColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPumpNull()
            Me(Me.tableMultipliers5P0.HeatPumpColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEmulate2p3AirflowNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.Emulate2p3AirflowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEmulate2p3AirflowNull()
            Me(Me.tableMultipliers5P0.Emulate2p3AirflowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDutyCycleNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.OffDutyCycleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDutyCycleNull()
            Me(Me.tableMultipliers5P0.OffDutyCycleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMinDutyCycleNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MinDutyCycleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMinDutyCycleNull()
            Me(Me.tableMultipliers5P0.MinDutyCycleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOnDutyCycleNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.OnDutyCycleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOnDutyCycleNull()
            Me(Me.tableMultipliers5P0.OnDutyCycleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMaxDutyCycleNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MaxDutyCycleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMaxDutyCycleNull()
            Me(Me.tableMultipliers5P0.MaxDutyCycleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDemandNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.OffDemandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDemandNull()
            Me(Me.tableMultipliers5P0.OffDemandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOnDemandNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.OnDemandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOnDemandNull()
            Me(Me.tableMultipliers5P0.OnDemandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsInvertedNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.InvertedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetInvertedNull()
            Me(Me.tableMultipliers5P0.InvertedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMotorOffAtZeroNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MotorOffAtZeroColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMotorOffAtZeroNull()
            Me(Me.tableMultipliers5P0.MotorOffAtZeroColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fills the multipliers, cutback, output channel, zone, airflow constant and PWM signal
        ''' values as the 5.0 Multipliers and PWM screens show them.
        ''' </summary>
        Public Function Fill(ByVal ee As ECM_Objects.UserMemory5P0) As Multipliers5P0Row
            Me.HiLimitSpeed = CShort(ee.MultHiLimitSpeed)
            Dim rate As Integer = Array.IndexOf(ee.HiLimRateSlopes, ee.MultHiLimitRate)
            Me.HiLimitRate = If(rate >= 0, ee.HiLimRates(rate).ToString(), ee.MultHiLimitRate.ToString())
            Me.KComb = ee.MultK(UserMemory.Multiplier_K_Factor.K_Comb)
            Me.KEM = ee.MultK(UserMemory.Multiplier_K_Factor.K_Emerg)

            Dim airflow As Boolean = (ee.RegMode = UserMemory.RegulationMode.Airflow)
            Dim units As String = String.Empty
            Dim blinkUnits As String = String.Empty
            Select Case ee.DemandUnits
                Case UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percentage
                    units = "%" : blinkUnits = "%/blink"
                Case UserMemory.UnitsType.English
                    units = If(airflow, "ft^3/min", "oz-ft") : blinkUnits = If(airflow, "CFM/blink", "oz-ft/blink")
                Case UserMemory.UnitsType.Metric
                    units = If(airflow, "m^3/hr", "Nm") : blinkUnits = If(airflow, "CMH/blink", "Nm/blink")
            End Select
            Dim kind As String = If(airflow, "Airflow", "Torque")
            Me.MaxDemand = CSng(ee.ConvertDemand(If(airflow, ee.AirflowDemandMax, ee.DemandMax), UserMemory.UnitsType.NativeUnits, ee.DemandUnits))
            Me.MaxDemandLabel = ("Max " & kind & " " & units).Trim()
            ' The floor is one of 16 steps of 8/256 of the maximum, shown in percent.
            Me.MinDemand = CSng(Math.Round(ee.DemandFloor * 8 / 256 * 100, 0))
            Me.MinDemandLabel = "Min " & kind & " %"

            Dim outputStates() As UserMemory.Output_Mode = {UserMemory.Output_Mode.Off, UserMemory.Output_Mode.Limit_OverUnderSpeed, _
                UserMemory.Output_Mode.Limit_OverSpeed, UserMemory.Output_Mode.Limit_UnderSpeed, UserMemory.Output_Mode.RPM, _
                UserMemory.Output_Mode.Mode_2p3_Blink, UserMemory.Output_Mode.Eon_Blink}
            Dim outputNames() As String = {"Off", "Limit Mode – Over Speed", "Limit Mode – Under Speed", "Limit Mode – Over-Under Speed", _
                "RPM Mode", "2.3 Blink Mode", "Eon Blink Mode"}
            Dim state As Integer = Array.IndexOf(outputStates, ee.OutputState)
            Me.AuxOutput = If(state >= 0, outputNames(state), ee.OutputState.ToString())
            Me.AuxOutLoSpeed = CShort(ee.MultAuxOutLoSpeed)
            Me.AuxOutBlink = CShort(ee.ConvertDemand(ee.MultAuxOutBlink, UserMemory.UnitsType.NativeUnits, ee.DemandUnits))
            Me.AuxOutBlinkUnits = blinkUnits

            Me.KFan = ee.MultK(UserMemory.Multiplier_K_Factor.K_Fan)
            Me.KDeHum = CSng(ee.MultK(UserMemory.Multiplier_K_Factor.K_DeHum))
            Me.K2SpdHi = CSng(ee.MultK(UserMemory.Multiplier_K_Factor.K_2SpdHi))
            Me.K2SpdLo = CSng(ee.MultK(UserMemory.Multiplier_K_Factor.K_2SpdLo))

            Me.A1 = ee.DemandConstant_Airflow(UserMemory.ConstantLetter.Const_A)
            Me.A2 = ee.DemandConstant_Airflow(UserMemory.ConstantLetter.Const_B)
            Me.A3 = ee.DemandConstant_Airflow(UserMemory.ConstantLetter.Const_C).ToString()
            Me.A4 = ee.DemandConstant_Airflow(UserMemory.ConstantLetter.Const_D)

            ' Zone value n stands for (n + 1) x 0.125.
            Me.Cool = ((ee.MultKZone(UserMemory.Multiplier_K_Zone.K_Cool) + 1) * 0.125).ToString("0.00")
            Me.Emergency = ((ee.MultKZone(UserMemory.Multiplier_K_Zone.K_Emerg) + 1) * 0.125).ToString("0.00")
            Me.Heat = ((ee.MultKZone(UserMemory.Multiplier_K_Zone.K_Heat) + 1) * 0.125).ToString("0.00")
            Me.HeatPump = ((ee.MultKZone(UserMemory.Multiplier_K_Zone.K_HP) + 1) * 0.125).ToString("0.00")
            Me.Emulate2p3Airflow = ee.Emulate2P3Airflow

            Me.OffDutyCycle = ee.OffDutyCycle.ToString()
            Me.MinDutyCycle = Math.Round(ee.TurnOffPointAsPercent, 2)
            Me.OnDutyCycle = Math.Round(ee.TurnOnPointAsPercent, 2)
            Me.MaxDutyCycle = If(ee.isInverted, "0", "100")
            Me.OffDemand = CShort(ee.MinDemand)
            Me.OnDemand = CShort(ee.OnDemand)
            Me.Inverted = ee.isInverted
            Me.MotorOffAtZero = ee.MotorOffAtZeroDC
            Return Me
        End Function
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class AdjustFactors5P0Row
        Inherits Global.System.Data.DataRow
        
        Private tableAdjustFactors5P0 As AdjustFactors5P0DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAdjustFactors5P0 = CType(Me.Table,AdjustFactors5P0DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TestMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.TestModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TestMode' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.TestModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property VariableSpeed_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.VariableSpeed_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VariableSpeed_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.VariableSpeed_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FanOnly_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.FanOnly_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FanOnly_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.FanOnly_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NormalHumidity_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.NormalHumidity_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NormalHumidity_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.NormalHumidity_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HighHumidity_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HighHumidity_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HighHumidity_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HighHumidity_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HeatPump_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HeatPump_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BackUpHeat_High() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.BackUpHeat_HighColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BackUpHeat_High' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.BackUpHeat_HighColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property VariableSpeed_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.VariableSpeed_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VariableSpeed_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.VariableSpeed_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FanOnly_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.FanOnly_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FanOnly_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.FanOnly_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NormalHumidity_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.NormalHumidity_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NormalHumidity_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.NormalHumidity_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HighHumidity_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HighHumidity_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HighHumidity_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HighHumidity_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HeatPump_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HeatPump_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BackUpHeat_Normal() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.BackUpHeat_NormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BackUpHeat_Normal' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.BackUpHeat_NormalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property VariableSpeed_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.VariableSpeed_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VariableSpeed_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.VariableSpeed_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FanOnly_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.FanOnly_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FanOnly_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.FanOnly_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NormalHumidity_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.NormalHumidity_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NormalHumidity_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.NormalHumidity_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HighHumidity_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HighHumidity_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HighHumidity_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HighHumidity_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.HeatPump_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.HeatPump_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BackUpHeat_Low() As Double
            Get
                Try 
                    Return CType(Me(Me.tableAdjustFactors5P0.BackUpHeat_LowColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BackUpHeat_Low' in table 'AdjustFactors5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdjustFactors5P0.BackUpHeat_LowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTestModeNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.TestModeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTestModeNull()
            Me(Me.tableAdjustFactors5P0.TestModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsVariableSpeed_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.VariableSpeed_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetVariableSpeed_HighNull()
            Me(Me.tableAdjustFactors5P0.VariableSpeed_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFanOnly_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.FanOnly_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFanOnly_HighNull()
            Me(Me.tableAdjustFactors5P0.FanOnly_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNormalHumidity_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.NormalHumidity_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNormalHumidity_HighNull()
            Me(Me.tableAdjustFactors5P0.NormalHumidity_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHighHumidity_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HighHumidity_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHighHumidity_HighNull()
            Me(Me.tableAdjustFactors5P0.HighHumidity_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HeatPump_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_HighNull()
            Me(Me.tableAdjustFactors5P0.HeatPump_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUpHeat_HighNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.BackUpHeat_HighColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUpHeat_HighNull()
            Me(Me.tableAdjustFactors5P0.BackUpHeat_HighColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsVariableSpeed_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.VariableSpeed_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetVariableSpeed_NormalNull()
            Me(Me.tableAdjustFactors5P0.VariableSpeed_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFanOnly_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.FanOnly_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFanOnly_NormalNull()
            Me(Me.tableAdjustFactors5P0.FanOnly_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNormalHumidity_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.NormalHumidity_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNormalHumidity_NormalNull()
            Me(Me.tableAdjustFactors5P0.NormalHumidity_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHighHumidity_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HighHumidity_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHighHumidity_NormalNull()
            Me(Me.tableAdjustFactors5P0.HighHumidity_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HeatPump_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_NormalNull()
            Me(Me.tableAdjustFactors5P0.HeatPump_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUpHeat_NormalNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.BackUpHeat_NormalColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUpHeat_NormalNull()
            Me(Me.tableAdjustFactors5P0.BackUpHeat_NormalColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsVariableSpeed_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.VariableSpeed_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetVariableSpeed_LowNull()
            Me(Me.tableAdjustFactors5P0.VariableSpeed_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFanOnly_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.FanOnly_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFanOnly_LowNull()
            Me(Me.tableAdjustFactors5P0.FanOnly_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNormalHumidity_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.NormalHumidity_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNormalHumidity_LowNull()
            Me(Me.tableAdjustFactors5P0.NormalHumidity_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHighHumidity_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HighHumidity_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHighHumidity_LowNull()
            Me(Me.tableAdjustFactors5P0.HighHumidity_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPump_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.HeatPump_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPump_LowNull()
            Me(Me.tableAdjustFactors5P0.HeatPump_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBackUpHeat_LowNull() As Boolean
            Return Me.IsNull(Me.tableAdjustFactors5P0.BackUpHeat_LowColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBackUpHeat_LowNull()
            Me(Me.tableAdjustFactors5P0.BackUpHeat_LowColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fills the test mode and the High, Normal and Low adjust factors of the six demand inputs,
        ''' as the 5.0 Adjust Factors screen shows them.
        ''' </summary>
        Public Function Fill(ByVal ee As ECM_Objects.UserMemory5P0) As AdjustFactors5P0Row
            Dim testModes() As String = {"UnUsed", "70% Torque", "AuxOut=Blink", "Freeze"}
            Dim testMode As Integer = CInt(ee.TestMode)
            Me.TestMode = If(testMode >= 0 AndAlso testMode < testModes.Length, testModes(testMode), ee.TestMode.ToString())

            Dim factors() As UserMemory.Demand_Adjust_Factor = {UserMemory.Demand_Adjust_Factor.VspdAdj, UserMemory.Demand_Adjust_Factor.FanAdj, _
                UserMemory.Demand_Adjust_Factor.HumAdjNorm, UserMemory.Demand_Adjust_Factor.HumAdjHigh, _
                UserMemory.Demand_Adjust_Factor.HPmpAdj, UserMemory.Demand_Adjust_Factor.BattAdj}
            Dim names() As String = {"VariableSpeed", "FanOnly", "NormalHumidity", "HighHumidity", "HeatPump", "BackUpHeat"}
            ' Stored steps 0 to 3 raise the High row by 0, 10, 13 or 15 % and lower the Low row alike.
            Dim steps() As Double = {0.0, 0.1, 0.13, 0.15}
            For i As Integer = 0 To factors.Length - 1
                Me(names(i) & "_High") = 1.0 + steps(CInt(ee.AdjFactor(factors(i), UserMemory.Demand_Level.MaxFactor)))
                Me(names(i) & "_Normal") = 1.0
                Me(names(i) & "_Low") = 1.0 - steps(CInt(ee.AdjFactor(factors(i), UserMemory.Demand_Level.MinFactor)))
            Next
            Return Me
        End Function
        
    End Class
    
    Partial Public Class Profiles5p0Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProfiles5p0 = CType(Me.Table,Profiles5p0DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ChartImage() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ChartImageColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ChartImage' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ChartImageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OpMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OpModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OpMode' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OpModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_E() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_EColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_F() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_FColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_A() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_AColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_B() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_BColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_C() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_CColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_D() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_DColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_E() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_EColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelayMinutes_F() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayMinutes_FColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelayMinutes_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayMinutes_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_B() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_BColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_C() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_CColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_D() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_DColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_E() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_EColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay_F() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelay_FColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelay_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsChartImageNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ChartImageColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetChartImageNull()
            Me(Me.tableProfiles5p0.ChartImageColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOpModeNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OpModeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOpModeNull()
            Me(Me.tableProfiles5p0.OpModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunNull()
            Me(Me.tableProfiles5p0.PreRunColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunNull()
            Me(Me.tableProfiles5p0.ShortRunColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayNull()
            Me(Me.tableProfiles5p0.OffDelayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldSelectProfileNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.FieldSelectProfileColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldSelectProfileNull()
            Me(Me.tableProfiles5p0.FieldSelectProfileColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCoolNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.CoolColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCoolNull()
            Me(Me.tableProfiles5p0.CoolColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEmergencyNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.EmergencyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEmergencyNull()
            Me(Me.tableProfiles5p0.EmergencyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.HeatColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatNull()
            Me(Me.tableProfiles5p0.HeatColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHeatPumpNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.HeatPumpColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHeatPumpNull()
            Me(Me.tableProfiles5p0.HeatPumpColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffNull()
            Me(Me.tableProfiles5p0.OffColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_ANull()
            Me(Me.tableProfiles5p0.Mode_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_BNull()
            Me(Me.tableProfiles5p0.Mode_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_CNull()
            Me(Me.tableProfiles5p0.Mode_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_DNull()
            Me(Me.tableProfiles5p0.Mode_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_ENull()
            Me(Me.tableProfiles5p0.Mode_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMode_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.Mode_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMode_FNull()
            Me(Me.tableProfiles5p0.Mode_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_ANull()
            Me(Me.tableProfiles5p0.PreRunMinutes_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_BNull()
            Me(Me.tableProfiles5p0.PreRunMinutes_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_CNull()
            Me(Me.tableProfiles5p0.PreRunMinutes_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_DNull()
            Me(Me.tableProfiles5p0.PreRunMinutes_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_ENull()
            Me(Me.tableProfiles5p0.PreRunMinutes_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRunMinutes_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRunMinutes_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRunMinutes_FNull()
            Me(Me.tableProfiles5p0.PreRunMinutes_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_ANull()
            Me(Me.tableProfiles5p0.PreRun_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_BNull()
            Me(Me.tableProfiles5p0.PreRun_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_CNull()
            Me(Me.tableProfiles5p0.PreRun_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_DNull()
            Me(Me.tableProfiles5p0.PreRun_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_ENull()
            Me(Me.tableProfiles5p0.PreRun_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreRun_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.PreRun_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreRun_FNull()
            Me(Me.tableProfiles5p0.PreRun_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_ANull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_BNull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_CNull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_DNull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_ENull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRunMinutes_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRunMinutes_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRunMinutes_FNull()
            Me(Me.tableProfiles5p0.ShortRunMinutes_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_ANull()
            Me(Me.tableProfiles5p0.ShortRun_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_BNull()
            Me(Me.tableProfiles5p0.ShortRun_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_CNull()
            Me(Me.tableProfiles5p0.ShortRun_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_DNull()
            Me(Me.tableProfiles5p0.ShortRun_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_ENull()
            Me(Me.tableProfiles5p0.ShortRun_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShortRun_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.ShortRun_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShortRun_FNull()
            Me(Me.tableProfiles5p0.ShortRun_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_ANull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_BNull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_CNull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_DNull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_ENull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelayMinutes_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelayMinutes_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelayMinutes_FNull()
            Me(Me.tableProfiles5p0.OffDelayMinutes_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_ANull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_ANull()
            Me(Me.tableProfiles5p0.OffDelay_AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_BNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_BColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_BNull()
            Me(Me.tableProfiles5p0.OffDelay_BColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_CNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_CColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_CNull()
            Me(Me.tableProfiles5p0.OffDelay_CColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_DNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_DColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_DNull()
            Me(Me.tableProfiles5p0.OffDelay_DColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_ENull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_ENull()
            Me(Me.tableProfiles5p0.OffDelay_EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOffDelay_FNull() As Boolean
            Return Me.IsNull(Me.tableProfiles5p0.OffDelay_FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOffDelay_FNull()
            Me(Me.tableProfiles5p0.OffDelay_FColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fills the heat pump run modes, field select, slew rates and the six profiles A to F
        ''' (mode, minutes and demand of pre-run, short run and off delay) as the 5.0 Profiles
        ''' screen shows them. A demand is left blank where its time is zero.
        ''' </summary>
        Public Function Fill(ByVal ee As ECM_Objects.UserMemory5P0) As Profiles5p0Row
            Select Case ee.OpMode
                Case UserMemory.OperatingMode.Thermostat : Me.OpMode = "Thermostat-Controlled"
                Case UserMemory.OperatingMode.Variable_With_Enable : Me.OpMode = "Variable Speed w/ Enable"
                Case UserMemory.OperatingMode.Variable_Without_Enable : Me.OpMode = "Variable Speed w/o Enable"
                Case UserMemory.OperatingMode.Autoswitch : Me.OpMode = "Autoswitch"
                Case Else : Me.OpMode = "No Run"
            End Select

            Dim hpRunModes() As String = {"Same as Cool", "Skip"}
            Me.PreRun = hpRunModes(CInt(ee.ProfileHeatPumpRunMode(Profile.Profile_Run.First)))
            Me.ShortRun = hpRunModes(CInt(ee.ProfileHeatPumpRunMode(Profile.Profile_Run.Second)))
            Me.OffDelay = hpRunModes(CInt(ee.ProfileHeatPumpRunMode(Profile.Profile_Run.OffDelay)))
            Me.FieldSelectProfile = If(ee.ProfileSelectFieldMode = UserMemory.Function_Mode.Cool_HP, "Heat", "Cool")

            Dim slewRates() As String = {"0", "15", "30", "60"}
            Me.Cool = slewRates(CInt(ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Cool)))
            Me.Emergency = slewRates(CInt(ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Emergency)))
            Me.Heat = slewRates(CInt(ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Heat)))
            Me.HeatPump = slewRates(CInt(ee.SlewRate(Profile.Profile_Slew_Rate_Mode.HeatPump)))
            Me.Off = If(CInt(ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Induced)) = 0, "Same as On", "60 Seconds")

            ' B to D are selectable only without field select taps and without the alternate W line.
            Dim selectable As Boolean = (ee.FieldSelectTaps = UserMemory.Field_Select_Tap.Disabled AndAlso _
                                         ee.VSpdAlternateW <> UserMemory.Alternate_W_Mode.On)
            Dim heatField As Boolean = (ee.ProfileSelectFieldMode = UserMemory.Function_Mode.Heat)
            Dim profiles() As Profile.Profile_Type = {Profile.Profile_Type.A, Profile.Profile_Type.B, Profile.Profile_Type.C, _
                                                      Profile.Profile_Type.D, Profile.Profile_Type.E, Profile.Profile_Type.F}
            Dim letters() As String = {"A", "B", "C", "D", "E", "F"}
            Dim runs() As Profile.Profile_Run = {Profile.Profile_Run.First, Profile.Profile_Run.Second, Profile.Profile_Run.OffDelay}
            Dim runNames() As String = {"PreRun", "ShortRun", "OffDelay"}
            For p As Integer = 0 To profiles.Length - 1
                Dim used As Boolean = selectable OrElse p = 0 OrElse p >= 4
                If Not used Then
                    Me("Mode_" & letters(p)) = "N/A"
                ElseIf p = 5 Then
                    Me("Mode_" & letters(p)) = "Emer"
                ElseIf heatField Xor (p = 4) Then
                    Me("Mode_" & letters(p)) = "Cool/HP"
                Else
                    Me("Mode_" & letters(p)) = "Heat"
                End If
                For r As Integer = 0 To runs.Length - 1
                    Dim runTime As Single = Controls_Configuration.Ctl_Profile_Editor_5P0.GetProfileRunTime(ee, profiles(p), runs(r))
                    Me(runNames(r) & "Minutes_" & letters(p)) = runTime
                    If runTime = 0.0 Then
                        Me(runNames(r) & "_" & letters(p)) = ""
                    Else
                        Me(runNames(r) & "_" & letters(p)) = Controls_Configuration.Ctl_Profile_Editor_5P0.GetProfileRunDemandAsString(ee, profiles(p), runs(r), True)
                    End If
                Next
            Next
            Return Me
        End Function
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class Header5P0RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Header5P0Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As Header5P0Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As Header5P0Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class Tables5P0RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Tables5P0Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As Tables5P0Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As Tables5P0Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class Multipliers5P0RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Multipliers5P0Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As Multipliers5P0Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As Multipliers5P0Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class AdjustFactors5P0RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AdjustFactors5P0Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As AdjustFactors5P0Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As AdjustFactors5P0Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class Profiles5p0RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Profiles5p0Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As Profiles5p0Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As Profiles5p0Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
