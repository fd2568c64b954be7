Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Profiles5p0DataTable
        Inherits Global.System.Data.TypedTableBase(Of Profiles5p0Row)
        
        Private columnChartImage As Global.System.Data.DataColumn
        
        Private columnOpMode As Global.System.Data.DataColumn
        
        Private columnPreRun As Global.System.Data.DataColumn
        
        Private columnShortRun As Global.System.Data.DataColumn
        
        Private columnOffDelay As Global.System.Data.DataColumn
        
        Private columnFieldSelectProfile As Global.System.Data.DataColumn
        
        Private columnCool As Global.System.Data.DataColumn
        
        Private columnEmergency As Global.System.Data.DataColumn
        
        Private columnHeat As Global.System.Data.DataColumn
        
        Private columnHeatPump As Global.System.Data.DataColumn
        
        Private columnOff As Global.System.Data.DataColumn
        
        Private columnMode_A As Global.System.Data.DataColumn
        
        Private columnMode_B As Global.System.Data.DataColumn
        
        Private columnMode_C As Global.System.Data.DataColumn
        
        Private columnMode_D As Global.System.Data.DataColumn
        
        Private columnMode_E As Global.System.Data.DataColumn
        
        Private columnMode_F As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_A As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_B As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_C As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_D As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_E As Global.System.Data.DataColumn
        
        Private columnPreRunMinutes_F As Global.System.Data.DataColumn
        
        Private columnPreRun_A As Global.System.Data.DataColumn
        
        Private columnPreRun_B As Global.System.Data.DataColumn
        
        Private columnPreRun_C As Global.System.Data.DataColumn
        
        Private columnPreRun_D As Global.System.Data.DataColumn
        
        Private columnPreRun_E As Global.System.Data.DataColumn
        
        Private columnPreRun_F As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_A As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_B As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_C As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_D As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_E As Global.System.Data.DataColumn
        
        Private columnShortRunMinutes_F As Global.System.Data.DataColumn
        
        Private columnShortRun_A As Global.System.Data.DataColumn
        
        Private columnShortRun_B As Global.System.Data.DataColumn
        
        Private columnShortRun_C As Global.System.Data.DataColumn
        
        Private columnShortRun_D As Global.System.Data.DataColumn
        
        Private columnShortRun_E As Global.System.Data.DataColumn
        
        Private columnShortRun_F As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_A As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_B As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_C As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_D As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_E As Global.System.Data.DataColumn
        
        Private columnOffDelayMinutes_F As Global.System.Data.DataColumn
        
        Private columnOffDelay_A As Global.System.Data.DataColumn
        
        Private columnOffDelay_B As Global.System.Data.DataColumn
        
        Private columnOffDelay_C As Global.System.Data.DataColumn
        
        Private columnOffDelay_D As Global.System.Data.DataColumn
        
        Private columnOffDelay_E As Global.System.Data.DataColumn
        
        Private columnOffDelay_F As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreRun_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreRun_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreRun_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreRun_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreRun_F
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRunMinutes_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRunMinutes_F
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShortRun_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShortRun_F
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelayMinutes_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelayMinutes_F
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_BColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_B
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_CColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_C
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_DColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_D
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OffDelay_FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffDelay_F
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Profiles5p0Row
            Get
                Return CType(Me.Rows(index),Profiles5p0Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Profiles5p0RowChanging As Profiles5p0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Profiles5p0RowChanged As Profiles5p0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Profiles5p0RowDeleting As Profiles5p0RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event Profiles5p0RowDeleted As Profiles5p0RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddProfiles5p0Row(ByVal row As Profiles5p0Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddProfiles5p0Row( _
                    ByVal ChartImage() As Byte,  _
                    ByVal OpMode As String,  _
                    ByVal PreRun As String,  _
                    ByVal ShortRun As String,  _
                    ByVal OffDelay As String,  _
                    ByVal FieldSelectProfile As String,  _
                    ByVal Cool As String,  _
                    ByVal Emergency As String,  _
                    ByVal Heat As String,  _
                    ByVal HeatPump As String,  _
                    ByVal Off As String,  _
                    ByVal Mode_A As String,  _
                    ByVal Mode_B As String,  _
                    ByVal Mode_C As String,  _
                    ByVal Mode_D As String,  _
                    ByVal Mode_E As String,  _
                    ByVal Mode_F As String,  _
                    ByVal PreRunMinutes_A As Single,  _
                    ByVal PreRunMinutes_B As Single,  _
                    ByVal PreRunMinutes_C As Single,  _
                    ByVal PreRunMinutes_D As Single,  _
                    ByVal PreRunMinutes_E As Single,  _
                    ByVal PreRunMinutes_F As Single,  _
                    ByVal PreRun_A As String,  _
                    ByVal PreRun_B As String,  _
                    ByVal PreRun_C As String,  _
                    ByVal PreRun_D As String,  _
                    ByVal PreRun_E As String,  _
                    ByVal PreRun_F As String,  _
                    ByVal ShortRunMinutes_A As Single,  _
                    ByVal ShortRunMinutes_B As Single,  _
                    ByVal ShortRunMinutes_C As Single,  _
                    ByVal ShortRunMinutes_D As Single,  _
                    ByVal ShortRunMinutes_E As Single,  _
                    ByVal ShortRunMinutes_F As Single,  _
                    ByVal ShortRun_A As String,  _
                    ByVal ShortRun_B As String,  _
                    ByVal ShortRun_C As String,  _
                    ByVal ShortRun_D As String,  _
                    ByVal ShortRun_E As String,  _
                    ByVal ShortRun_F As String,  _
                    ByVal OffDelayMinutes_A As Single,  _
                    ByVal OffDelayMinutes_B As Single,  _
                    ByVal OffDelayMinutes_C As Single,  _
                    ByVal OffDelayMinutes_D As Single,  _
                    ByVal OffDelayMinutes_E As Single,  _
                    ByVal OffDelayMinutes_F As Single,  _
                    ByVal OffDelay_A As String,  _
                    ByVal OffDelay_B As String,  _
                    ByVal OffDelay_C As String,  _
                    ByVal OffDelay_D As String,  _
                    ByVal OffDelay_E As String,  _
                    ByVal OffDelay_F As String) As Profiles5p0Row
            Dim rowProfiles5p0Row As Profiles5p0Row = CType(Me.NewRow,Profiles5p0Row)
            Dim columnValuesArray() As Object = New Object() {ChartImage, OpMode, PreRun, ShortRun, OffDelay, FieldSelectProfile, Cool, Emergency, Heat, HeatPump, Off, Mode_A, Mode_B, Mode_C, Mode_D, Mode_E, Mode_F, PreRunMinutes_A, PreRunMinutes_B, PreRunMinutes_C, PreRunMinutes_D, PreRunMinutes_E, PreRunMinutes_F, PreRun_A, PreRun_B, PreRun_C, PreRun_D, PreRun_E, PreRun_F, ShortRunMinutes_A, ShortRunMinutes_B, ShortRunMinutes_C, ShortRunMinutes_D, ShortRunMinutes_E, ShortRunMinutes_F, ShortRun_A, ShortRun_B, ShortRun_C, ShortRun_D, ShortRun_E, ShortRun_F, OffDelayMinutes_A, OffDelayMinutes_B, OffDelayMinutes_C, OffDelayMinutes_D, OffDelayMinutes_E, OffDelayMinutes_F, OffDelay_A, OffDelay_B, OffDelay_C, OffDelay_D, OffDelay_E, OffDelay_F}
            rowProfiles5p0Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowProfiles5p0Row)
            Return rowProfiles5p0Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Profiles5p0DataTable = CType(MyBase.Clone,Profiles5p0DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Profiles5p0DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnChartImage = MyBase.Columns("ChartImage")
            Me.columnOpMode = MyBase.Columns("OpMode")
            Me.columnPreRun = MyBase.Columns("PreRun")
            Me.columnShortRun = MyBase.Columns("ShortRun")
            Me.columnOffDelay = MyBase.Columns("OffDelay")
            Me.columnFieldSelectProfile = MyBase.Columns("FieldSelectProfile")
            Me.columnCool = MyBase.Columns("Cool")
            Me.columnEmergency = MyBase.Columns("Emergency")
            Me.columnHeat = MyBase.Columns("Heat")
            Me.columnHeatPump = MyBase.Columns("HeatPump")
            Me.columnOff = MyBase.Columns("Off")
            Me.columnMode_A = MyBase.Columns("Mode_A")
            Me.columnMode_B = MyBase.Columns("Mode_B")
            Me.columnMode_C = MyBase.Columns("Mode_C")
            Me.columnMode_D = MyBase.Columns("Mode_D")
            Me.columnMode_E = MyBase.Columns("Mode_E")
            Me.columnMode_F = MyBase.Columns("Mode_F")
            Me.columnPreRunMinutes_A = MyBase.Columns("PreRunMinutes_A")
            Me.columnPreRunMinutes_B = MyBase.Columns("PreRunMinutes_B")
            Me.columnPreRunMinutes_C = MyBase.Columns("PreRunMinutes_C")
            Me.columnPreRunMinutes_D = MyBase.Columns("PreRunMinutes_D")
            Me.columnPreRunMinutes_E = MyBase.Columns("PreRunMinutes_E")
            Me.columnPreRunMinutes_F = MyBase.Columns("PreRunMinutes_F")
            Me.columnPreRun_A = MyBase.Columns("PreRun_A")
            Me.columnPreRun_B = MyBase.Columns("PreRun_B")
            Me.columnPreRun_C = MyBase.Columns("PreRun_C")
            Me.columnPreRun_D = MyBase.Columns("PreRun_D")
            Me.columnPreRun_E = MyBase.Columns("PreRun_E")
            Me.columnPreRun_F = MyBase.Columns("PreRun_F")
            Me.columnShortRunMinutes_A = MyBase.Columns("ShortRunMinutes_A")
            Me.columnShortRunMinutes_B = MyBase.Columns("ShortRunMinutes_B")
            Me.columnShortRunMinutes_C = MyBase.Columns("ShortRunMinutes_C")
            Me.columnShortRunMinutes_D = MyBase.Columns("ShortRunMinutes_D")
            Me.columnShortRunMinutes_E = MyBase.Columns("ShortRunMinutes_E")
            Me.columnShortRunMinutes_F = MyBase.Columns("ShortRunMinutes_F")
            Me.columnShortRun_A = MyBase.Columns("ShortRun_A")
            Me.columnShortRun_B = MyBase.Columns("ShortRun_B")
            Me.columnShortRun_C = MyBase.Columns("ShortRun_C")
            Me.columnShortRun_D = MyBase.Columns("ShortRun_D")
            Me.columnShortRun_E = MyBase.Columns("ShortRun_E")
            Me.columnShortRun_F = MyBase.Columns("ShortRun_F")
            Me.columnOffDelayMinutes_A = MyBase.Columns("OffDelayMinutes_A")
            Me.columnOffDelayMinutes_B = MyBase.Columns("OffDelayMinutes_B")
            Me.columnOffDelayMinutes_C = MyBase.Columns("OffDelayMinutes_C")
            Me.columnOffDelayMinutes_D = MyBase.Columns("OffDelayMinutes_D")
            Me.columnOffDelayMinutes_E = MyBase.Columns("OffDelayMinutes_E")
            Me.columnOffDelayMinutes_F = MyBase.Columns("OffDelayMinutes_F")
            Me.columnOffDelay_A = MyBase.Columns("OffDelay_A")
            Me.columnOffDelay_B = MyBase.Columns("OffDelay_B")
            Me.columnOffDelay_C = MyBase.Columns("OffDelay_C")
            Me.columnOffDelay_D = MyBase.Columns("OffDelay_D")
            Me.columnOffDelay_E = MyBase.Columns("OffDelay_E")
            Me.columnOffDelay_F = MyBase.Columns("OffDelay_F")
        End Sub
        
    End Class
    
End Class
