''' <summary>
''' Forwards requests for programmer links and validation codes, and validation checks, to a
''' production or development web-service client, chosen on each call by the public UseProduction
''' field. Both clients are Shared, so every constructor call replaces them for all instances, while
''' UseProduction belongs to each instance. Client exceptions are rethrown to the caller.
''' </summary>
Public Class StringOperationsProxy
    ''' <summary>
    ''' Shared fields: the most recent New decides which client objects every instance uses.
    ''' </summary>
    Private Shared ws As ECM_Proxy.StringOperationsWebReference.StringOperations
    Private Shared ws_dev As ECM_Proxy.StringOperationsDevWebReference.StringOperations
    ''' <summary>
    ''' A public field, True unless changed, and read on every call.
    ''' </summary>
    Public UseProduction As Boolean = True
    Public Sub New()
        ws = New ECM_Proxy.StringOperationsWebReference.StringOperations
        ws_dev = New ECM_Proxy.StringOperationsDevWebReference.StringOperations
    End Sub
    ''' <summary>
    ''' The caller supplies Duration and Qty. The link string is the return value, and Exp is ByRef,
    ''' so the service's value replaces the caller's.
    ''' </summary>
    Public Function GetECMProgrammerLinkSetDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer) As String
        Try
            If UseProduction Then
                Return ws.GetECMProgrammerLinkSetDuration(CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty)
            Else
                Return ws_dev.GetECMProgrammerLinkSetDuration(CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike the SetDuration variant, it takes no Duration or Qty; the quantity is read from
    ''' ECM_Objects.Mmap2cfg.Qty at call time, so a change to it applies from the next call on.
    ''' </summary>
    Public Function GetECMProgrammerLinkRandomDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean) As String
        Try
            If UseProduction Then
                Return ws.GetECMProgrammerLinkRandomDuration(CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, ECM_Objects.Mmap2cfg.Qty)
            Else
                Return ws_dev.GetECMProgrammerLinkRandomDuration(CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, ECM_Objects.Mmap2cfg.Qty)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Passes Duration straight to the service and returns its code string.
    ''' </summary>
    Public Function GetValidationCodeSetDuration(ByVal Duration As Integer) As String
        Try
            If UseProduction Then
                Return ws.GetValidationCodeSetDuration(Duration)
            Else
                Return ws_dev.GetValidationCodeSetDuration(Duration)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes no arguments; the service chooses the duration.
    ''' </summary>
    Public Function GetValidationCodeRandomDuration() As String
        Try
            If UseProduction Then
                Return ws.GetValidationCodeRandomDuration()
            Else
                Return ws_dev.GetValidationCodeRandomDuration()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the service's Boolean verdict for ValidationCode; a failed call throws rather than
    ''' returning False.
    ''' </summary>
    Public Function IsCodeValid(ByVal ValidationCode As String) As Boolean
        Try
            If UseProduction Then
                Return ws.IsCodeValid(ValidationCode)
            Else
                Return ws_dev.IsCodeValid(ValidationCode)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
