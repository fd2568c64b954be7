Imports System.Windows

''' <summary>
''' The About page: version, customer, licence and NDA details. Close asks the host to close; the
''' super user password, when it matches SuperUserPassword, raises GrantSuperUserAccess.
''' </summary>
Public Class ctlAbout

    ''' <summary>
    ''' Only the event is raised here; the host decides how the page is closed.
    ''' </summary>
    Public Event Close()
    ''' <summary>
    ''' Raised before the confirmation box appears, so the host grants access while the message is
    ''' still showing.
    ''' </summary>
    Public Event GrantSuperUserAccess()

    Public Property CustomerNameReal As String
    Public Property CustomerName As String
    Public Property CustomerID As String
    Public Property ExpirationDate As Date
    Public Property ForInternalUse As Boolean
    Public Property MaxUsageCount As Integer
    Public Property Expired As Boolean
    Public Property EnforceExpirationDate As Boolean
    Public Property EnforceUsageRestrictions As Boolean
    Public Property ProductVersion As String
    Public Property NDAAgreementDurationInYears As String
    Public Property YearNDAAgreementExpires As String
    Public Property NDAAgreementSignedBy As String
    Public Property NDAAgreementSignedOn As String
    Public Property RAMEmail As String
    Public Property SuperUserPassword As String
    Public Property LicenseNumber As Integer

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs) Handles btnClose.Click
        RaiseEvent Close()
    End Sub

    Private Sub btnSuperUser_Click(sender As Object, e As RoutedEventArgs) Handles btnSuperUser.Click
        ' An empty or unset SuperUserPassword never grants access, whatever is typed.
        If Not String.IsNullOrEmpty(SuperUserPassword) AndAlso txtSuperUserPassword.Password = SuperUserPassword Then
            RaiseEvent GrantSuperUserAccess()
            MessageBox.Show("Super user access granted.", "ECM Toolbox")
        Else
            MessageBox.Show("The password is not correct.", "ECM Toolbox")
        End If
        ' The box is cleared after both success and failure, so every attempt must be typed again.
        txtSuperUserPassword.Clear()
    End Sub

    ''' <summary>The host sets every property before the page is shown.</summary>
    Private Sub ctlAbout_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The text is built each time Loaded fires. Property changes made after that are not shown
        ' until the page loads again.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Version " & ProductVersion)
        sb.AppendLine("Licence format " & LicenseNumber.ToString)
        sb.AppendLine()
        sb.AppendLine("Licensed to: " & CustomerNameReal)
        sb.AppendLine("Customer: " & CustomerName & " (" & CustomerID & ")")
        If ForInternalUse Then sb.AppendLine("For internal use")
        If EnforceExpirationDate Then
            ' The expiry date is not compared with today here. The expired note depends only on
            ' the Expired flag the host supplies.
            sb.AppendLine("Expires: " & ExpirationDate.ToShortDateString & If(Expired, " (expired)", ""))
        Else
            sb.AppendLine("Expires: never")
        End If
        If EnforceUsageRestrictions Then sb.AppendLine("Maximum uses: " & MaxUsageCount.ToString)
        sb.AppendLine()
        sb.AppendLine("NDA signed by " & NDAAgreementSignedBy & " on " & NDAAgreementSignedOn)
        sb.AppendLine("NDA duration: " & NDAAgreementDurationInYears & " years, expires " & YearNDAAgreementExpires)
        sb.AppendLine("Contact: " & RAMEmail)
        txtInfo.Text = sb.ToString
    End Sub

End Class
