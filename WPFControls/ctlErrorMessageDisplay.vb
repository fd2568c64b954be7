' Shows either a structured error record or a plain text message in one panel. The record overload
' fills in the number, a text built from the description, causes and steps, and an icon. The
' string overload switches to the UI thread and hides the number and icon.
Imports System.Windows.Controls
Imports ECM_Objects

Public Class ctlErrorMessageDisplay
    Private message As String = ""

    Public Sub DisplayMessage(ByVal ErrorToDisplay As ECMErrorMessage)
        With ErrorToDisplay
            lblNumber.Content = .ErrorNumber
            lblNumber.Visibility = Windows.Visibility.Visible
            txtMessage.Text = .ManualModeDescription
            ' Empty causes or steps add no heading; for example, a record with only steps gives
            ' the description, a blank line, then "Proceed by:" and the steps.
            If .Causes <> "" Then
                txtMessage.Text &= vbNewLine & vbNewLine & "Possible causes:" & vbNewLine & .Causes
            End If
            If .Steps <> "" Then
                txtMessage.Text &= vbNewLine & vbNewLine & "Proceed by:" & vbNewLine & .Steps
            End If

            ' An icon value outside these cases leaves the image as an earlier call set it.
            Select Case .Icon

                Case ECMErrorMessage.ErrorMessageIcon.CriticalIcon
                    ' Critical errors show no image at all.
                    imgIcon.Visibility = Windows.Visibility.Collapsed

                Case ECMErrorMessage.ErrorMessageIcon.Exclamation
                    imgIcon.Visibility = Windows.Visibility.Visible
                    imgIcon.Source = Me.Resources("uriErrorIcon")

                Case ECMErrorMessage.ErrorMessageIcon.Question
                    imgIcon.Visibility = Windows.Visibility.Visible
                    imgIcon.Source = Me.Resources("uriQuestionIcon")

                Case ECMErrorMessage.ErrorMessageIcon.Warning
                    imgIcon.Visibility = Windows.Visibility.Visible
                    imgIcon.Source = Me.Resources("uriWarningIcon")

                Case ECMErrorMessage.ErrorMessageIcon.InfoIcon
                    imgIcon.Visibility = Windows.Visibility.Visible
                    imgIcon.Source = Me.Resources("uriInfoIcon")
            End Select

        End With
    End Sub

    Public Sub DisplayMessage(ByVal MessageToDisplay As String)
        ' Invoke blocks the caller until the UI thread has run the update, so this overload can be
        ' called from a worker thread.
        Me.Dispatcher.Invoke(DirectCast(Sub()
                                            message = MessageToDisplay
                                            Display()
                                        End Sub, Action), Windows.Threading.DispatcherPriority.Normal)
    End Sub

    Private Sub Display()
        lblNumber.Visibility = Windows.Visibility.Collapsed
        imgIcon.Visibility = Windows.Visibility.Collapsed
        txtMessage.Text = message
        txtMessage.InvalidateVisual()


    End Sub
End Class
