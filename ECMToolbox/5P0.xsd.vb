' Defines part of a typed DataSet for a configuration with two tables. The first holds one String
' TestMode column and eighteen Double columns, six names each at High, Normal and Low. The second
' exposes its columns through read-only column properties. Rows are created by NewRow, which goes
' through NewRowFromBuilder, so every row in the adjust-factor table can be cast to
' AdjustFactors5P0Row; the typed row events and add helpers rely on that cast. Column fields are
' set either by InitClass, which creates the columns, or by InitVars, which finds existing ones by
' name, so the two must agree on every name.
Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AdjustFactors5P0DataTable
        Inherits Global.System.Data.TypedTableBase(Of AdjustFactors5P0Row)

        ''' <summary>
        ''' Raised from OnRowDeleted after the base table has handled the deletion. Like the other
        ''' typed row events, it carries the row cast to AdjustFactors5P0Row and the DataRowAction
        ''' taken from the base event arguments.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Event AdjustFactors5P0RowDeleted As AdjustFactors5P0RowChangeEventHandler

        ''' <summary>
        ''' Attaches a row that already exists. The row should come from NewAdjustFactors5P0Row on
        ''' this same table and not be attached yet, because DataRowCollection.Add rejects a row
        ''' that belongs to another table or is already in this one. Adding raises RowChanging and
        ''' RowChanged, so the typed Changing and Changed events fire with the Add action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overloads Sub AddAdjustFactors5P0Row(ByVal row As AdjustFactors5P0Row)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds a row from nineteen positional values and adds it in one step. The values go into
        ''' ItemArray by position, so their order must match the order in which InitClass adds the
        ''' columns: TestMode first, then six High, six Normal and six Low values. For example, the
        ''' eighth argument, VariableSpeed_Normal, lands in column index 7. Reordering the columns
        ''' in InitClass without reordering this array would shift values into the wrong columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overloads Function AddAdjustFactors5P0Row(ByVal TestMode As String, ByVal VariableSpeed_High As Double, ByVal FanOnly_High As Double, ByVal NormalHumidity_High As Double, ByVal HighHumidity_High As Double, ByVal HeatPump_High As Double, ByVal BackUpHeat_High As Double, ByVal VariableSpeed_Normal As Double, ByVal FanOnly_Normal As Double, ByVal NormalHumidity_Normal As Double, ByVal HighHumidity_Normal As Double, ByVal HeatPump_Normal As Double, ByVal BackUpHeat_Normal As Double, ByVal VariableSpeed_Low As Double, ByVal FanOnly_Low As Double, ByVal NormalHumidity_Low As Double, ByVal HighHumidity_Low As Double, ByVal HeatPump_Low As Double, ByVal BackUpHeat_Low As Double) As AdjustFactors5P0Row
            ' NewRow creates a detached row through NewRowFromBuilder, so this cast succeeds for
            ' rows made by this table.
            Dim rowAdjustFactors5P0Row As AdjustFactors5P0Row = CType(Me.NewRow, AdjustFactors5P0Row)
            Dim columnValuesArray() As Object = New Object() {TestMode, VariableSpeed_High, FanOnly_High, NormalHumidity_High, HighHumidity_High, HeatPump_High, BackUpHeat_High, VariableSpeed_Normal, FanOnly_Normal, NormalHumidity_Normal, HighHumidity_Normal, HeatPump_Normal, BackUpHeat_Normal, VariableSpeed_Low, FanOnly_Low, NormalHumidity_Low, HighHumidity_Low, HeatPump_Low, BackUpHeat_Low}
            ' Setting ItemArray fills all nineteen columns in one call while the row is still
            ' detached, so the row is complete before the Add below attaches it; the row is
            ' returned so the caller keeps a reference to it.
            rowAdjustFactors5P0Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowAdjustFactors5P0Row)
            Return rowAdjustFactors5P0Row
        End Function

        ''' <summary>
        ''' The base DataTable.Clone copies the table's schema but not its rows, and gets the new
        ''' instance by calling CreateInstance. InitVars then rebinds the clone's typed column
        ''' fields by name to the columns the clone actually holds, so typed accessors on the clone
        ''' use the clone's own columns instead of nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AdjustFactors5P0DataTable = CType(MyBase.Clone, AdjustFactors5P0DataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it needs an empty table of the same type, as Clone
        ''' does; returning the typed class is what lets the cast in Clone succeed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AdjustFactors5P0DataTable()
        End Function

        ''' <summary>
        ''' Binds each typed column field to a column that already exists in the table, looking it
        ''' up by name; it serves cases such as a clone, where the columns were not created by
        ''' InitClass. The string indexer of Columns returns Nothing for an unknown name, so every
        ''' name here must match InitClass exactly; a mismatch leaves the field Nothing and fails
        ''' only later, when that column is used.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Sub InitVars()
            Me.columnTestMode = MyBase.Columns("TestMode")
            Me.columnVariableSpeed_High = MyBase.Columns("VariableSpeed_High")
            Me.columnFanOnly_High = MyBase.Columns("FanOnly_High")
            Me.columnNormalHumidity_High = MyBase.Columns("NormalHumidity_High")
            Me.columnHighHumidity_High = MyBase.Columns("HighHumidity_High")
            Me.columnHeatPump_High = MyBase.Columns("HeatPump_High")
            Me.columnBackUpHeat_High = MyBase.Columns("BackUpHeat_High")
            Me.columnVariableSpeed_Normal = MyBase.Columns("VariableSpeed_Normal")
            Me.columnFanOnly_Normal = MyBase.Columns("FanOnly_Normal")
            Me.columnNormalHumidity_Normal = MyBase.Columns("NormalHumidity_Normal")
            Me.columnHighHumidity_Normal = MyBase.Columns("HighHumidity_Normal")
            Me.columnHeatPump_Normal = MyBase.Columns("HeatPump_Normal")
            Me.columnBackUpHeat_Normal = MyBase.Columns("BackUpHeat_Normal")
            Me.columnVariableSpeed_Low = MyBase.Columns("VariableSpeed_Low")
            Me.columnFanOnly_Low = MyBase.Columns("FanOnly_Low")
            Me.columnNormalHumidity_Low = MyBase.Columns("NormalHumidity_Low")
            Me.columnHighHumidity_Low = MyBase.Columns("HighHumidity_Low")
            Me.columnHeatPump_Low = MyBase.Columns("HeatPump_Low")
            Me.columnBackUpHeat_Low = MyBase.Columns("BackUpHeat_Low")
        End Sub

        ''' <summary>
        ''' Creates the nineteen columns, sets each typed field and adds each column to the table.
        ''' TestMode is a String and the other eighteen are Double; each has no namespace and maps
        ''' to an XML element. The order of the Add calls fixes each column's ordinal, which the
        ''' positional ItemArray in AddAdjustFactors5P0Row depends on.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Private Sub InitClass()
            ' Column index 0, the only String column and the first value in the positional add.
            Me.columnTestMode = New Global.System.Data.DataColumn("TestMode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTestMode)
            Me.columnVariableSpeed_High = New Global.System.Data.DataColumn("VariableSpeed_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVariableSpeed_High)
            Me.columnFanOnly_High = New Global.System.Data.DataColumn("FanOnly_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFanOnly_High)
            Me.columnNormalHumidity_High = New Global.System.Data.DataColumn("NormalHumidity_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormalHumidity_High)
            Me.columnHighHumidity_High = New Global.System.Data.DataColumn("HighHumidity_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHighHumidity_High)
            Me.columnHeatPump_High = New Global.System.Data.DataColumn("HeatPump_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_High)
            Me.columnBackUpHeat_High = New Global.System.Data.DataColumn("BackUpHeat_High", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUpHeat_High)
            ' The Normal group starts at index 7, after TestMode and the six High columns.
            Me.columnVariableSpeed_Normal = New Global.System.Data.DataColumn("VariableSpeed_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVariableSpeed_Normal)
            Me.columnFanOnly_Normal = New Global.System.Data.DataColumn("FanOnly_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFanOnly_Normal)
            Me.columnNormalHumidity_Normal = New Global.System.Data.DataColumn("NormalHumidity_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormalHumidity_Normal)
            Me.columnHighHumidity_Normal = New Global.System.Data.DataColumn("HighHumidity_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHighHumidity_Normal)
            Me.columnHeatPump_Normal = New Global.System.Data.DataColumn("HeatPump_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_Normal)
            Me.columnBackUpHeat_Normal = New Global.System.Data.DataColumn("BackUpHeat_Normal", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUpHeat_Normal)
            ' The Low group starts at index 13 and runs to index 18, the last column.
            Me.columnVariableSpeed_Low = New Global.System.Data.DataColumn("VariableSpeed_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVariableSpeed_Low)
            Me.columnFanOnly_Low = New Global.System.Data.DataColumn("FanOnly_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFanOnly_Low)
            Me.columnNormalHumidity_Low = New Global.System.Data.DataColumn("NormalHumidity_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormalHumidity_Low)
            Me.columnHighHumidity_Low = New Global.System.Data.DataColumn("HighHumidity_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHighHumidity_Low)
            Me.columnHeatPump_Low = New Global.System.Data.DataColumn("HeatPump_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeatPump_Low)
            Me.columnBackUpHeat_Low = New Global.System.Data.DataColumn("BackUpHeat_Low", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackUpHeat_Low)
        End Sub

        ''' <summary>
        ''' Returns a detached, empty typed row with this table's columns; it is not in the table
        ''' until it is passed to AddAdjustFactors5P0Row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Function NewAdjustFactors5P0Row() As AdjustFactors5P0Row
            Return CType(Me.NewRow, AdjustFactors5P0Row)
        End Function

        ''' <summary>
        ''' NewRow goes through here, which makes every row of this table an AdjustFactors5P0Row;
        ''' the casts in NewAdjustFactors5P0Row, in the row-event overrides and in the positional
        ''' add all depend on it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AdjustFactors5P0Row(builder)
        End Function

        ''' <summary>
        ''' The base table takes the returned type as the type of the rows it holds, so it must stay
        ''' in step with NewRowFromBuilder.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AdjustFactors5P0Row)
        End Function

        ''' <summary>
        ''' Each of the four row-event overrides first lets the base DataTable raise its own untyped
        ''' event, then raises the typed one. The test reads the hidden field Visual Basic declares
        ''' for each event, so when no handler is attached no typed argument object is built. Here
        ''' the typed Changed event follows an add or a change to a row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AdjustFactors5P0RowChangedEvent) Is Nothing) Then
                RaiseEvent AdjustFactors5P0RowChanged(Me, New AdjustFactors5P0RowChangeEvent(CType(e.Row, AdjustFactors5P0Row), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before a change is applied; an exception thrown by a handler leaves the operation
        ''' that made the change, so the change does not complete.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AdjustFactors5P0RowChangingEvent) Is Nothing) Then
                RaiseEvent AdjustFactors5P0RowChanging(Me, New AdjustFactors5P0RowChangeEvent(CType(e.Row, AdjustFactors5P0Row), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row is deleted, so a handler that reads its current column values gets
        ''' a DeletedRowInaccessibleException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AdjustFactors5P0RowDeletedEvent) Is Nothing) Then
                RaiseEvent AdjustFactors5P0RowDeleted(Me, New AdjustFactors5P0RowChangeEvent(CType(e.Row, AdjustFactors5P0Row), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the deletion, while the row's current values can still be read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AdjustFactors5P0RowDeletingEvent) Is Nothing) Then
                RaiseEvent AdjustFactors5P0RowDeleting(Me, New AdjustFactors5P0RowChangeEvent(CType(e.Row, AdjustFactors5P0Row), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once rather than marking it Deleted, with
        ''' the same effect as Delete followed by AcceptChanges on that row, so no pending deletion
        ''' remains for a later update; the Deleting and Deleted events still fire.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Sub RemoveAdjustFactors5P0Row(ByVal row As AdjustFactors5P0Row)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Builds the XML schema type for this table and ensures the dataset's schema is in the
        ''' given set. The type is a sequence of lax wildcard elements, zero or more from the XML
        ''' Schema namespace and then one from the diffgram namespace. It also has two fixed
        ''' attributes that give the dataset namespace and the table type name, so a reader can tell
        ''' which typed table the content belongs to. The same type is returned whether or not the
        ''' dataset schema had to be added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A new dataset instance is made only to read its namespace and its schema; it holds
            ' none of the caller's data.
            Dim ds As xsd5P0_Config = New xsd5P0_Config()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' In the schema object model, a MaxOccurs of Decimal.MaxValue stands for unbounded.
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
            attribute2.FixedValue = "AdjustFactors5P0DataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Schemas are compared by their written bytes, not by object identity, because each
            ' call builds a new schema object; without this comparison, repeated calls for the
            ' same dataset would add a copy each time.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        ' s2 is reused for each candidate schema, and SetLength(0) empties it so
                        ' bytes from the previous candidate do not remain.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Only schemas of equal written length can be identical, so the byte
                        ' comparison runs only for those.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Advances both streams one byte at a time while the bytes agree. For
                            ' example, two 500-byte schemas that differ at index 37 stop with
                            ' s1.Position at 38, because ReadByte has already moved past the
                            ' differing byte; the test below fails and the next candidate is
                            ' tried. If all 500 bytes agree, Position reaches 500 and a match is
                            ' reported.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                ' An identical schema is already registered, so the set is left as
                                ' it is.
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' Both streams are closed on every way out of the Try, including the early
                    ' Return inside the loop.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when the set has no schema for this target namespace, or when none of its
            ' schemas under that namespace matched byte for byte.
            xs.Add(dsSchema)
            Return type
        End Function

        ''' <summary>
        ''' Adds a row built from a user memory object. A new detached row is filled by its Fill
        ''' method, and the value Fill returns goes to the row-taking Add overload, so the same
        ''' attach rules apply.
        ''' </summary>
        Public Overloads Sub AddAdjustFactors5P0Row(ByVal userMemory As ECM_Objects.UserMemory5P0)
            AddAdjustFactors5P0Row(NewAdjustFactors5P0Row().Fill(userMemory))
        End Sub
    End Class

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class Profiles5p0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Profiles5p0Row)

        ''' <summary>
        ''' Builds an empty table named Profiles5p0. InitClass runs between BeginInit and EndInit,
        ''' so work the DataTable defers during initialization is carried out once, after the
        ''' columns exist.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "Profiles5p0"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, but not its columns or rows.
        ''' CaseSensitive, Locale and Namespace are set only where the source differs from its own
        ''' DataSet, so settings that just follow the DataSet stay unset here and keep following the
        ''' DataSet this table later joins. The source must belong to a DataSet, since table.DataSet
        ''' is read without a check.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form rather than as objects.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied without any comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization constructor: the base restores the table and its columns from info, and
        ''' InitVars is called afterwards so the typed column fields refer to the restored columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each column property returns whatever its field holds; the field is set during
        ''' construction by InitClass or InitVars and is Nothing before that. The returned
        ''' DataColumn objects can be used for column lookups, expressions or sorting.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property ChartImageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnChartImage
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property OpModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOpMode
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property ShortRunColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property OffDelayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property FieldSelectProfileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFieldSelectProfile
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property CoolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCool
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property EmergencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergency
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property HeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeat
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property HeatPumpColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeatPump
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property OffColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOff
            End Get
        End Property

        ''' <summary>
        ''' Mode_A through Mode_F form one lettered series; each property returns only its own
        ''' column field.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_A
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_B
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_C
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_D
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_E
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property Mode_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMode_F
            End Get
        End Property

        ''' <summary>
        ''' PreRunMinutes_A through PreRunMinutes_F form a second lettered series, each returning
        ''' its own field.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_A
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_B
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_C
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_D
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_E
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRunMinutes_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRunMinutes_F
            End Get
        End Property

        ''' <summary>
        ''' PreRun_A and PreRun_B follow the same pattern, each returning its own column field.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRun_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_A
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreRun_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_B
            End Get
        End Property

    End Class

End Class
