Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("xsdX13_Config"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class xsdX13_Config
    Inherits Global.System.Data.DataSet
    
    Private tableConfigFields As ConfigFieldsDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
            If (Not (ds.Tables("ConfigFields")) Is Nothing) Then
                MyBase.Tables.Add(New ConfigFieldsDataTable(ds.Tables("ConfigFields")))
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
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ConfigFields() As ConfigFieldsDataTable
        Get
            Return Me.tableConfigFields
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As xsdX13_Config = CType(MyBase.Clone,xsdX13_Config)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ConfigFields")) Is Nothing) Then
                MyBase.Tables.Add(New ConfigFieldsDataTable(ds.Tables("ConfigFields")))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableConfigFields = CType(MyBase.Tables("ConfigFields"),ConfigFieldsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableConfigFields) Is Nothing) Then
                Me.tableConfigFields.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "xsdX13_Config"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xsdX13_Config.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableConfigFields = New ConfigFieldsDataTable()
        MyBase.Tables.Add(Me.tableConfigFields)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeConfigFields() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As xsdX13_Config = New xsdX13_Config()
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
    
    Public Delegate Sub ConfigFieldsRowChangeEventHandler(ByVal sender As Object, ByVal e As ConfigFieldsRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ConfigFieldsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ConfigFieldsRow)
        
        Private columntxtApplication As Global.System.Data.DataColumn
        
        Private columntxtAppNotes As Global.System.Data.DataColumn
        
        Private columntxtProgramNotes As Global.System.Data.DataColumn
        
        Private columntxtSerialNumber As Global.System.Data.DataColumn
        
        Private columntxtTapCount As Global.System.Data.DataColumn
        
        Private columntxtVoltage As Global.System.Data.DataColumn
        
        Private columntxtHorsepower As Global.System.Data.DataColumn
        
        Private columntxtRotation As Global.System.Data.DataColumn
        
        Private columntxtInputType As Global.System.Data.DataColumn
        
        Private columntxtOutputType As Global.System.Data.DataColumn
        
        Private columntxtMode As Global.System.Data.DataColumn
        
        Private columnlblTap1 As Global.System.Data.DataColumn
        
        Private columnlblTap2 As Global.System.Data.DataColumn
        
        Private columnlblTap3 As Global.System.Data.DataColumn
        
        Private columnlblTap4 As Global.System.Data.DataColumn
        
        Private columnlblTap5 As Global.System.Data.DataColumn
        
        Private columntxtDelay1 As Global.System.Data.DataColumn
        
        Private columntxtDelay2 As Global.System.Data.DataColumn
        
        Private columntxtDelay3 As Global.System.Data.DataColumn
        
        Private columntxtDelay4 As Global.System.Data.DataColumn
        
        Private columntxtDelay5 As Global.System.Data.DataColumn
        
        Private columntxtOnDelay1 As Global.System.Data.DataColumn
        
        Private columntxtOnDelay2 As Global.System.Data.DataColumn
        
        Private columntxtOnDelay3 As Global.System.Data.DataColumn
        
        Private columntxtOnDelay4 As Global.System.Data.DataColumn
        
        Private columntxtOnDelay5 As Global.System.Data.DataColumn
        
        Private columntxtTorque1 As Global.System.Data.DataColumn
        
        Private columntxtTorque2 As Global.System.Data.DataColumn
        
        Private columntxtTorque3 As Global.System.Data.DataColumn
        
        Private columntxtTorque4 As Global.System.Data.DataColumn
        
        Private columntxtTorque5 As Global.System.Data.DataColumn
        
        Private columntxtPctOutput1 As Global.System.Data.DataColumn
        
        Private columntxtPctOutput2 As Global.System.Data.DataColumn
        
        Private columntxtPctOutput3 As Global.System.Data.DataColumn
        
        Private columntxtPctOutput4 As Global.System.Data.DataColumn
        
        Private columntxtPctOutput5 As Global.System.Data.DataColumn
        
        Private columnimgConnect As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ConfigFields"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtApplicationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtApplication
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtAppNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtAppNotes
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtProgramNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtProgramNotes
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtSerialNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtSerialNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTapCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTapCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtVoltageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtVoltage
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtHorsepowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtHorsepower
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtRotationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtRotation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtInputTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtInputType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOutputTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOutputType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property lblTap1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnlblTap1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property lblTap2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnlblTap2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property lblTap3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnlblTap3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property lblTap4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnlblTap4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property lblTap5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnlblTap5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtDelay1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtDelay1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtDelay2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtDelay2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtDelay3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtDelay3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtDelay4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtDelay4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtDelay5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtDelay5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOnDelay1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOnDelay1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOnDelay2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOnDelay2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOnDelay3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOnDelay3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOnDelay4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOnDelay4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtOnDelay5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtOnDelay5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTorque1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTorque1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTorque2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTorque2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTorque3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTorque3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTorque4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTorque4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtTorque5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtTorque5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtPctOutput1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtPctOutput1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtPctOutput2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtPctOutput2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtPctOutput3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtPctOutput3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtPctOutput4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtPctOutput4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property txtPctOutput5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columntxtPctOutput5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property imgConnectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnimgConnect
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ConfigFieldsRow
            Get
                Return CType(Me.Rows(index),ConfigFieldsRow)
            End Get
        End Property
        
        Public Event ConfigFieldsRowChanging As ConfigFieldsRowChangeEventHandler
        
        Public Event ConfigFieldsRowChanged As ConfigFieldsRowChangeEventHandler
        
        Public Event ConfigFieldsRowDeleting As ConfigFieldsRowChangeEventHandler
        
        Public Event ConfigFieldsRowDeleted As ConfigFieldsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddConfigFieldsRow(ByVal row As ConfigFieldsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddConfigFieldsRow(ByVal txtApplication As String, ByVal txtAppNotes As String, ByVal txtProgramNotes As String, ByVal txtSerialNumber As String, ByVal txtTapCount As String, ByVal txtVoltage As String, ByVal txtHorsepower As String, ByVal txtRotation As String, ByVal txtInputType As String, ByVal txtOutputType As String, ByVal txtMode As String, ByVal lblTap1 As String, ByVal lblTap2 As String, ByVal lblTap3 As String, ByVal lblTap4 As String, ByVal lblTap5 As String, ByVal txtDelay1 As String, ByVal txtDelay2 As String, ByVal txtDelay3 As String, ByVal txtDelay4 As String, ByVal txtDelay5 As String, ByVal txtOnDelay1 As String, ByVal txtOnDelay2 As String, ByVal txtOnDelay3 As String, ByVal txtOnDelay4 As String, ByVal txtOnDelay5 As String, ByVal txtTorque1 As String, ByVal txtTorque2 As String, ByVal txtTorque3 As String, ByVal txtTorque4 As String, ByVal txtTorque5 As String, ByVal txtPctOutput1 As String, ByVal txtPctOutput2 As String, ByVal txtPctOutput3 As String, ByVal txtPctOutput4 As String, ByVal txtPctOutput5 As String, ByVal imgConnect() As Byte) As ConfigFieldsRow
            Dim rowConfigFieldsRow As ConfigFieldsRow = CType(Me.NewRow,ConfigFieldsRow)
            Dim columnValuesArray() As Object = New Object() {txtApplication, txtAppNotes, txtProgramNotes, txtSerialNumber, txtTapCount, txtVoltage, txtHorsepower, txtRotation, txtInputType, txtOutputType, txtMode, lblTap1, lblTap2, lblTap3, lblTap4, lblTap5, txtDelay1, txtDelay2, txtDelay3, txtDelay4, txtDelay5, txtOnDelay1, txtOnDelay2, txtOnDelay3, txtOnDelay4, txtOnDelay5, txtTorque1, txtTorque2, txtTorque3, txtTorque4, txtTorque5, txtPctOutput1, txtPctOutput2, txtPctOutput3, txtPctOutput4, txtPctOutput5, imgConnect}
            rowConfigFieldsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowConfigFieldsRow)
            Return rowConfigFieldsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ConfigFieldsDataTable = CType(MyBase.Clone,ConfigFieldsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ConfigFieldsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columntxtApplication = MyBase.Columns("txtApplication")
            Me.columntxtAppNotes = MyBase.Columns("txtAppNotes")
            Me.columntxtProgramNotes = MyBase.Columns("txtProgramNotes")
            Me.columntxtSerialNumber = MyBase.Columns("txtSerialNumber")
            Me.columntxtTapCount = MyBase.Columns("txtTapCount")
            Me.columntxtVoltage = MyBase.Columns("txtVoltage")
            Me.columntxtHorsepower = MyBase.Columns("txtHorsepower")
            Me.columntxtRotation = MyBase.Columns("txtRotation")
            Me.columntxtInputType = MyBase.Columns("txtInputType")
            Me.columntxtOutputType = MyBase.Columns("txtOutputType")
            Me.columntxtMode = MyBase.Columns("txtMode")
            Me.columnlblTap1 = MyBase.Columns("lblTap1")
            Me.columnlblTap2 = MyBase.Columns("lblTap2")
            Me.columnlblTap3 = MyBase.Columns("lblTap3")
            Me.columnlblTap4 = MyBase.Columns("lblTap4")
            Me.columnlblTap5 = MyBase.Columns("lblTap5")
            Me.columntxtDelay1 = MyBase.Columns("txtDelay1")
            Me.columntxtDelay2 = MyBase.Columns("txtDelay2")
            Me.columntxtDelay3 = MyBase.Columns("txtDelay3")
            Me.columntxtDelay4 = MyBase.Columns("txtDelay4")
            Me.columntxtDelay5 = MyBase.Columns("txtDelay5")
            Me.columntxtOnDelay1 = MyBase.Columns("txtOnDelay1")
            Me.columntxtOnDelay2 = MyBase.Columns("txtOnDelay2")
            Me.columntxtOnDelay3 = MyBase.Columns("txtOnDelay3")
            Me.columntxtOnDelay4 = MyBase.Columns("txtOnDelay4")
            Me.columntxtOnDelay5 = MyBase.Columns("txtOnDelay5")
            Me.columntxtTorque1 = MyBase.Columns("txtTorque1")
            Me.columntxtTorque2 = MyBase.Columns("txtTorque2")
            Me.columntxtTorque3 = MyBase.Columns("txtTorque3")
            Me.columntxtTorque4 = MyBase.Columns("txtTorque4")
            Me.columntxtTorque5 = MyBase.Columns("txtTorque5")
            Me.columntxtPctOutput1 = MyBase.Columns("txtPctOutput1")
            Me.columntxtPctOutput2 = MyBase.Columns("txtPctOutput2")
            Me.columntxtPctOutput3 = MyBase.Columns("txtPctOutput3")
            Me.columntxtPctOutput4 = MyBase.Columns("txtPctOutput4")
            Me.columntxtPctOutput5 = MyBase.Columns("txtPctOutput5")
            Me.columnimgConnect = MyBase.Columns("imgConnect")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columntxtApplication = New Global.System.Data.DataColumn("txtApplication", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtApplication)
            Me.columntxtAppNotes = New Global.System.Data.DataColumn("txtAppNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtAppNotes)
            Me.columntxtProgramNotes = New Global.System.Data.DataColumn("txtProgramNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtProgramNotes)
            Me.columntxtSerialNumber = New Global.System.Data.DataColumn("txtSerialNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtSerialNumber)
            Me.columntxtTapCount = New Global.System.Data.DataColumn("txtTapCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTapCount)
            Me.columntxtVoltage = New Global.System.Data.DataColumn("txtVoltage", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtVoltage)
            Me.columntxtHorsepower = New Global.System.Data.DataColumn("txtHorsepower", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtHorsepower)
            Me.columntxtRotation = New Global.System.Data.DataColumn("txtRotation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtRotation)
            Me.columntxtInputType = New Global.System.Data.DataColumn("txtInputType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtInputType)
            Me.columntxtOutputType = New Global.System.Data.DataColumn("txtOutputType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOutputType)
            Me.columntxtMode = New Global.System.Data.DataColumn("txtMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtMode)
            Me.columnlblTap1 = New Global.System.Data.DataColumn("lblTap1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlblTap1)
            Me.columnlblTap2 = New Global.System.Data.DataColumn("lblTap2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlblTap2)
            Me.columnlblTap3 = New Global.System.Data.DataColumn("lblTap3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlblTap3)
            Me.columnlblTap4 = New Global.System.Data.DataColumn("lblTap4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlblTap4)
            Me.columnlblTap5 = New Global.System.Data.DataColumn("lblTap5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlblTap5)
            Me.columntxtDelay1 = New Global.System.Data.DataColumn("txtDelay1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtDelay1)
            Me.columntxtDelay2 = New Global.System.Data.DataColumn("txtDelay2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtDelay2)
            Me.columntxtDelay3 = New Global.System.Data.DataColumn("txtDelay3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtDelay3)
            Me.columntxtDelay4 = New Global.System.Data.DataColumn("txtDelay4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtDelay4)
            Me.columntxtDelay5 = New Global.System.Data.DataColumn("txtDelay5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtDelay5)
            Me.columntxtOnDelay1 = New Global.System.Data.DataColumn("txtOnDelay1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOnDelay1)
            Me.columntxtOnDelay2 = New Global.System.Data.DataColumn("txtOnDelay2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOnDelay2)
            Me.columntxtOnDelay3 = New Global.System.Data.DataColumn("txtOnDelay3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOnDelay3)
            Me.columntxtOnDelay4 = New Global.System.Data.DataColumn("txtOnDelay4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOnDelay4)
            Me.columntxtOnDelay5 = New Global.System.Data.DataColumn("txtOnDelay5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtOnDelay5)
            Me.columntxtTorque1 = New Global.System.Data.DataColumn("txtTorque1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTorque1)
            Me.columntxtTorque2 = New Global.System.Data.DataColumn("txtTorque2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTorque2)
            Me.columntxtTorque3 = New Global.System.Data.DataColumn("txtTorque3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTorque3)
            Me.columntxtTorque4 = New Global.System.Data.DataColumn("txtTorque4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTorque4)
            Me.columntxtTorque5 = New Global.System.Data.DataColumn("txtTorque5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtTorque5)
            Me.columntxtPctOutput1 = New Global.System.Data.DataColumn("txtPctOutput1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtPctOutput1)
            Me.columntxtPctOutput2 = New Global.System.Data.DataColumn("txtPctOutput2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtPctOutput2)
            Me.columntxtPctOutput3 = New Global.System.Data.DataColumn("txtPctOutput3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtPctOutput3)
            Me.columntxtPctOutput4 = New Global.System.Data.DataColumn("txtPctOutput4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtPctOutput4)
            Me.columntxtPctOutput5 = New Global.System.Data.DataColumn("txtPctOutput5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntxtPctOutput5)
            Me.columnimgConnect = New Global.System.Data.DataColumn("imgConnect", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnimgConnect)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewConfigFieldsRow() As ConfigFieldsRow
            Return CType(Me.NewRow,ConfigFieldsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ConfigFieldsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ConfigFieldsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ConfigFieldsRowChangedEvent) Is Nothing) Then
                RaiseEvent ConfigFieldsRowChanged(Me, New ConfigFieldsRowChangeEvent(CType(e.Row,ConfigFieldsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ConfigFieldsRowChangingEvent) Is Nothing) Then
                RaiseEvent ConfigFieldsRowChanging(Me, New ConfigFieldsRowChangeEvent(CType(e.Row,ConfigFieldsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ConfigFieldsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ConfigFieldsRowDeleted(Me, New ConfigFieldsRowChangeEvent(CType(e.Row,ConfigFieldsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ConfigFieldsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ConfigFieldsRowDeleting(Me, New ConfigFieldsRowChangeEvent(CType(e.Row,ConfigFieldsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveConfigFieldsRow(ByVal row As ConfigFieldsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As xsdX13_Config = New xsdX13_Config()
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
            attribute2.FixedValue = "ConfigFieldsDataTable"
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
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class ConfigFieldsRow
        Inherits Global.System.Data.DataRow
        
        Private tableConfigFields As ConfigFieldsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableConfigFields = CType(Me.Table,ConfigFieldsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtApplication() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtApplicationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtApplication' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtApplicationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtAppNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtAppNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtAppNotes' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtAppNotesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtProgramNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtProgramNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtProgramNotes' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtProgramNotesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtSerialNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtSerialNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtSerialNumber' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtSerialNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTapCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTapCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTapCount' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTapCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtVoltage() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtVoltageColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtVoltage' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtVoltageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtHorsepower() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtHorsepowerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtHorsepower' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtHorsepowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtRotation() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtRotationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtRotation' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtRotationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtInputType() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtInputTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtInputType' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtInputTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOutputType() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOutputTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOutputType' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOutputTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtMode' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lblTap1() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.lblTap1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lblTap1' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.lblTap1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lblTap2() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.lblTap2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lblTap2' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.lblTap2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lblTap3() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.lblTap3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lblTap3' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.lblTap3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lblTap4() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.lblTap4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lblTap4' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.lblTap4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lblTap5() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.lblTap5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lblTap5' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.lblTap5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtDelay1() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtDelay1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtDelay1' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtDelay1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtDelay2() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtDelay2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtDelay2' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtDelay2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtDelay3() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtDelay3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtDelay3' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtDelay3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtDelay4() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtDelay4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtDelay4' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtDelay4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtDelay5() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtDelay5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtDelay5' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtDelay5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOnDelay1() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOnDelay1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOnDelay1' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOnDelay1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOnDelay2() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOnDelay2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOnDelay2' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOnDelay2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOnDelay3() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOnDelay3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOnDelay3' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOnDelay3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOnDelay4() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOnDelay4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOnDelay4' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOnDelay4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtOnDelay5() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtOnDelay5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtOnDelay5' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtOnDelay5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTorque1() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTorque1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTorque1' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTorque1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTorque2() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTorque2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTorque2' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTorque2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTorque3() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTorque3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTorque3' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTorque3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTorque4() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTorque4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTorque4' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTorque4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtTorque5() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtTorque5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtTorque5' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtTorque5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtPctOutput1() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtPctOutput1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtPctOutput1' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtPctOutput1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtPctOutput2() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtPctOutput2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtPctOutput2' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtPctOutput2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtPctOutput3() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtPctOutput3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtPctOutput3' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtPctOutput3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtPctOutput4() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtPctOutput4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtPctOutput4' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtPctOutput4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property txtPctOutput5() As String
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.txtPctOutput5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'txtPctOutput5' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.txtPctOutput5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property imgConnect() As Byte ()
            Get
                Try 
                    Return CType(Me(Me.tableConfigFields.imgConnectColumn),Byte ())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'imgConnect' in table 'ConfigFields' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableConfigFields.imgConnectColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtApplicationNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtApplicationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtApplicationNull()
            Me(Me.tableConfigFields.txtApplicationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtAppNotesNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtAppNotesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtAppNotesNull()
            Me(Me.tableConfigFields.txtAppNotesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtProgramNotesNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtProgramNotesColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtProgramNotesNull()
            Me(Me.tableConfigFields.txtProgramNotesColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtSerialNumberNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtSerialNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtSerialNumberNull()
            Me(Me.tableConfigFields.txtSerialNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTapCountNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTapCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTapCountNull()
            Me(Me.tableConfigFields.txtTapCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtVoltageNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtVoltageColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtVoltageNull()
            Me(Me.tableConfigFields.txtVoltageColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtHorsepowerNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtHorsepowerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtHorsepowerNull()
            Me(Me.tableConfigFields.txtHorsepowerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtRotationNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtRotationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtRotationNull()
            Me(Me.tableConfigFields.txtRotationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtInputTypeNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtInputTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtInputTypeNull()
            Me(Me.tableConfigFields.txtInputTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtOutputTypeNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOutputTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOutputTypeNull()
            Me(Me.tableConfigFields.txtOutputTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtModeNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtModeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtModeNull()
            Me(Me.tableConfigFields.txtModeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IslblTap1Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.lblTap1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetlblTap1Null()
            Me(Me.tableConfigFields.lblTap1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IslblTap2Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.lblTap2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetlblTap2Null()
            Me(Me.tableConfigFields.lblTap2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IslblTap3Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.lblTap3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetlblTap3Null()
            Me(Me.tableConfigFields.lblTap3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IslblTap4Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.lblTap4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetlblTap4Null()
            Me(Me.tableConfigFields.lblTap4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IslblTap5Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.lblTap5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetlblTap5Null()
            Me(Me.tableConfigFields.lblTap5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtDelay1Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtDelay1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtDelay1Null()
            Me(Me.tableConfigFields.txtDelay1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtDelay2Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtDelay2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtDelay2Null()
            Me(Me.tableConfigFields.txtDelay2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtDelay3Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtDelay3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtDelay3Null()
            Me(Me.tableConfigFields.txtDelay3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtDelay4Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtDelay4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtDelay4Null()
            Me(Me.tableConfigFields.txtDelay4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtDelay5Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtDelay5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtDelay5Null()
            Me(Me.tableConfigFields.txtDelay5Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IstxtOnDelay1Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOnDelay1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOnDelay1Null()
            Me(Me.tableConfigFields.txtOnDelay1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtOnDelay2Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOnDelay2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOnDelay2Null()
            Me(Me.tableConfigFields.txtOnDelay2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtOnDelay3Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOnDelay3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOnDelay3Null()
            Me(Me.tableConfigFields.txtOnDelay3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtOnDelay4Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOnDelay4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOnDelay4Null()
            Me(Me.tableConfigFields.txtOnDelay4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtOnDelay5Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtOnDelay5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtOnDelay5Null()
            Me(Me.tableConfigFields.txtOnDelay5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTorque1Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTorque1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTorque1Null()
            Me(Me.tableConfigFields.txtTorque1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTorque2Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTorque2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTorque2Null()
            Me(Me.tableConfigFields.txtTorque2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTorque3Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTorque3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTorque3Null()
            Me(Me.tableConfigFields.txtTorque3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTorque4Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTorque4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTorque4Null()
            Me(Me.tableConfigFields.txtTorque4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtTorque5Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtTorque5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtTorque5Null()
            Me(Me.tableConfigFields.txtTorque5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtPctOutput1Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtPctOutput1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtPctOutput1Null()
            Me(Me.tableConfigFields.txtPctOutput1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtPctOutput2Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtPctOutput2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtPctOutput2Null()
            Me(Me.tableConfigFields.txtPctOutput2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtPctOutput3Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtPctOutput3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtPctOutput3Null()
            Me(Me.tableConfigFields.txtPctOutput3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtPctOutput4Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtPctOutput4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtPctOutput4Null()
            Me(Me.tableConfigFields.txtPctOutput4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IstxtPctOutput5Null() As Boolean
            Return Me.IsNull(Me.tableConfigFields.txtPctOutput5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SettxtPctOutput5Null()
            Me(Me.tableConfigFields.txtPctOutput5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsimgConnectNull() As Boolean
            Return Me.IsNull(Me.tableConfigFields.imgConnectColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetimgConnectNull()
            Me(Me.tableConfigFields.imgConnectColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ConfigFieldsRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ConfigFieldsRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ConfigFieldsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ConfigFieldsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
