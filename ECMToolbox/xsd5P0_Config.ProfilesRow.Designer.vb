Option Strict Off
Option Explicit On

Partial Public Class xsd5P0_Config
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Profiles5p0Row
        Inherits Global.System.Data.DataRow
        
        Private tableProfiles5p0 As Profiles5p0DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OffDelay() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffDelayColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffDelay' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffDelayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldSelectProfile() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.FieldSelectProfileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldSelectProfile' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.FieldSelectProfileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Cool() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.CoolColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cool' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.CoolColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Emergency() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.EmergencyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Emergency' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.EmergencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Heat() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.HeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Heat' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.HeatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HeatPump() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.HeatPumpColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeatPump' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.HeatPumpColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Off() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.OffColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Off' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.OffColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_B() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_BColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_C() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_CColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_D() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_DColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_E() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_EColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mode_F() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.Mode_FColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mode_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.Mode_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_A() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_AColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_B() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_BColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_C() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_CColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_D() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_DColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_E() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_EColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRunMinutes_F() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRunMinutes_FColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRunMinutes_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRunMinutes_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_B() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_BColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_C() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_CColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_D() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_DColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_E() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_EColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreRun_F() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.PreRun_FColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreRun_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.PreRun_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_A() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_AColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_B() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_BColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_C() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_CColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_D() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_DColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_DColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_E() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_EColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_E' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRunMinutes_F() As Single
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRunMinutes_FColumn),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRunMinutes_F' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRunMinutes_FColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_A() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_A' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_B() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_BColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_B' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_BColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_C() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_CColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_C' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_CColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShortRun_D() As String
            Get
                Try 
                    Return CType(Me(Me.tableProfiles5p0.ShortRun_DColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShortRun_D' in table 'Profiles5p0' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProfiles5p0.ShortRun_DColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
