Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Multipliers5P0Row
        Inherits Global.System.Data.DataRow
        
        Private tableMultipliers5P0 As Multipliers5P0DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MinDemand() As Single
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MinDemandColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MinDemand' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MinDemandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MaxDemandLabel() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MaxDemandLabelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxDemandLabel' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MaxDemandLabelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MinDemandLabel() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MinDemandLabelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MinDemandLabel' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MinDemandLabelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AuxOutput() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.AuxOutputColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuxOutput' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.AuxOutputColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AuxOutLoSpeed() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.AuxOutLoSpeedColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuxOutLoSpeed' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.AuxOutLoSpeedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AuxOutBlink() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.AuxOutBlinkColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuxOutBlink' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.AuxOutBlinkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AuxOutBlinkUnits() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.AuxOutBlinkUnitsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuxOutBlinkUnits' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.AuxOutBlinkUnitsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property KFan() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.KFanColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KFan' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.KFanColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property KDeHum() As Single
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.KDeHumColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KDeHum' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.KDeHumColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property K2SpdHi() As Single
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.K2SpdHiColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'K2SpdHi' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.K2SpdHiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property K2SpdLo() As Single
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.K2SpdLoColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'K2SpdLo' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.K2SpdLoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property A1() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.A1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'A1' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.A1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property A2() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.A2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'A2' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.A2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property A3() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.A3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'A3' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.A3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property A4() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.A4Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'A4' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.A4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Cool() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.CoolColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cool' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.CoolColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Emergency() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.EmergencyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Emergency' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.EmergencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Heat() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.HeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Heat' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.HeatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.HeatPumpColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.HeatPumpColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Emulate2p3Airflow() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.Emulate2p3AirflowColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Emulate2p3Airflow' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.Emulate2p3AirflowColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDutyCycle() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.OffDutyCycleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDutyCycle' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.OffDutyCycleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MinDutyCycle() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MinDutyCycleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MinDutyCycle' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MinDutyCycleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OnDutyCycle() As Double
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.OnDutyCycleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OnDutyCycle' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.OnDutyCycleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MaxDutyCycle() As String
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MaxDutyCycleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxDutyCycle' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MaxDutyCycleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDemand() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.OffDemandColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDemand' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.OffDemandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OnDemand() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.OnDemandColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OnDemand' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.OnDemandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Inverted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.InvertedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Inverted' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.InvertedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MotorOffAtZero() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMultipliers5P0.MotorOffAtZeroColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MotorOffAtZero' in table 'Multipliers5P0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMultipliers5P0.MotorOffAtZeroColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHiLimitSpeedNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.HiLimitSpeedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHiLimitSpeedNull()
            Me(Me.tableMultipliers5P0.HiLimitSpeedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHiLimitRateNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.HiLimitRateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHiLimitRateNull()
            Me(Me.tableMultipliers5P0.HiLimitRateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsKCombNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.KCombColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetKCombNull()
            Me(Me.tableMultipliers5P0.KCombColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsKEMNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.KEMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetKEMNull()
            Me(Me.tableMultipliers5P0.KEMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMaxDemandNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MaxDemandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMaxDemandNull()
            Me(Me.tableMultipliers5P0.MaxDemandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMinDemandNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MinDemandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMinDemandNull()
            Me(Me.tableMultipliers5P0.MinDemandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMaxDemandLabelNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MaxDemandLabelColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMaxDemandLabelNull()
            Me(Me.tableMultipliers5P0.MaxDemandLabelColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsMinDemandLabelNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.MinDemandLabelColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetMinDemandLabelNull()
            Me(Me.tableMultipliers5P0.MinDemandLabelColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAuxOutputNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.AuxOutputColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAuxOutputNull()
            Me(Me.tableMultipliers5P0.AuxOutputColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAuxOutLoSpeedNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.AuxOutLoSpeedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAuxOutLoSpeedNull()
            Me(Me.tableMultipliers5P0.AuxOutLoSpeedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAuxOutBlinkNull() As Boolean
            Return Me.IsNull(Me.tableMultipliers5P0.AuxOutBlinkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAuxOutBlinkNull()
            Me(Me.tableMultipliers5P0.AuxOutBlinkColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
