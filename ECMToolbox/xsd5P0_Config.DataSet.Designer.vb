Option Strict Off
Option Explicit On

Imports ECM_Objects

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Private tableHeader5P0 As Header5P0DataTable
    
    Private tableTables5P0 As Tables5P0DataTable
    
    Private tableMultipliers5P0 As Multipliers5P0DataTable
    
    Private tableAdjustFactors5P0 As AdjustFactors5P0DataTable
    
    Private tableProfiles5p0 As Profiles5p0DataTable
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "xsd5P0_Config"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xsd5P0_Config.xsd"
        Me.EnforceConstraints = true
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
