' Collects a license activation key from the user in a dialog, and helps them request one by
' email. The caller sets the product flags and UserHasZALVOLORLicense, shows the form, then reads
' DialogResult and the key text. The OK and Cancel handlers hide the form rather than dispose it,
' so its controls stay readable afterwards. cmdReqAct_Click builds a MapiMailMessage that carries
' the license number and is addressed by DetermineEMailAddress, then reports one of three
' outcomes. The clipboard buttons move the license number out and the activation key in.
Imports ECM_Email

Public Class dlgActKey
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' False keeps the intranet link hidden unless the caller sets UserHasZALVOLORLicense.
    ''' </summary>
    Private blnZALVOLORLicense As Boolean = False

    ''' <summary>
    ''' Product flags start False and only change through the matching Valid_ properties in the
    ''' region below; each flag has exactly one property.
    ''' </summary>
    Private m_3_0, m_59, m_5_0, m_DEC_Star, m_HERO, _
            m_CR51, m_CR51FP, _
            m_CR59_ICE, m_CR59_Lorrovex, m_CR142_Lorrovex, m_CR142_ICE, _
            m_59DI, m_59HRV, _
            m_X13, m_Xterior, m_SpaECM, m_FENVOVEL As Boolean

    Private m_Endura, m_Endura_Pro, m_MPT_28, m_MPT_29, m_MPT_35, m_SyMAX_i56 As Boolean

    ''' <summary>
    ''' Copies the license number so the user can paste it into a hand-written email, which is what
    ''' both failure messages in cmdReqAct_Click ask them to do.
    ''' </summary>
    Private Sub cmdCopyLicNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopyLicNumber.Click
        System.Windows.Forms.Clipboard.SetDataObject(txtLicenseNumber.Text)
    End Sub

    ''' <summary>
    ''' Only a text clipboard format is accepted, and anything else falls to the error box; pasted
    ''' text replaces the whole key field as is, without trimming.
    ''' </summary>
    Private Sub cmdPasteActKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPasteActKey.Click
        Dim objData As IDataObject = System.Windows.Forms.Clipboard.GetDataObject()

        If objData.GetDataPresent(DataFormats.Text) Then
            txtActKey.Text = CStr(objData.GetData(DataFormats.Text))
        Else
            MessageBox.Show("Unable to paste current clipboard contents.  Please copy your activation key into the clipboard and try again.", "Paste Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Hiding instead of closing keeps the form object and txtActKey alive, so the caller can still
    ''' read DialogResult and the fields after the dialog returns.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The only check is for an empty string, so a key of spaces passes. On empty input the form
    ''' stays open and DialogResult is left unchanged, so the user can correct it.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtActKey.Text = "" Then
            MessageBox.Show("Please provide your activation key and try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the thank-you label for the wait label while the mail client dialog is open, then
    ''' swaps them back and maps the MAPI result to one of three messages.
    ''' </summary>
    Private Sub cmdReqAct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReqAct.Click
        Dim eMailAddress As String = DetermineEMailAddress()

        Try
            lblThankYouMsg.Visible = False
            lblWait.Visible = True

            ' The license number sits on its own line after the prompt text, so the body reads as
            ' the sentence, the number, then a blank line end.
            Dim objEmail As New MapiMailMessage("ECM Toolbox Activation Key Request", "Please send me my ECM Toolbox Activation Key.  My License Number is:" & vbNewLine & txtLicenseNumber.Text & vbNewLine)
            objEmail.Recipients.Add(eMailAddress)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim result As MapiMailMessage.ResultCodes = objEmail.ShowDialog()
            ' The cursor is reset before any message box is shown; the Catch block resets it again
            ' because an exception from ShowDialog skips this line.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            lblThankYouMsg.Visible = True
            lblWait.Visible = False

            ' Only UserClickedSend and SimpleMapiFailure get their own messages; any other result
            ' code, not just an explicit cancel, is reported as cancelled by the user.
            If result = MapiMailMessage.ResultCodes.UserClickedSend Then
                MessageBox.Show("An email message has been created in your email client (Outlook, Notes, etc.) and was sent to Northwind Motors to begin the process of generating your activation key and replying to you.  For now, you may want to cancel out of the activation process in order to exit the ECM Toolbox.  When you receive your Activation Key, simply start the ECM Toolbox and you'll be provided with an opportunity to activate your license.", "Email Generated", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (result = MapiMailMessage.ResultCodes.SimpleMapiFailure) Then
                MessageBox.Show("Unable to generate an email on this computer.  Sorry, but you must use your normal email program to send the message manually." & vbNewLine & vbNewLine & "Please address it to " & eMailAddress & vbNewLine & vbNewLine & "Please add 'My License Number is:' in the EMAIL BODY and be sure to paste your license number in the next line of the email body." & vbNewLine & vbNewLine, "Email Attempt Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("The email request for the Toolbox Activation Key was cancelled by the user.  You must re-request an activation key and proceed with sending the request out in order to obtain an activation key.", "Activation Key Request Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            MessageBox.Show("Unable to generate an email on this computer.  Sorry, but you must use your normal email program to send the message manually." & vbNewLine & vbNewLine & "Address it to " & eMailAddress & "." & vbNewLine & vbNewLine & "Please put 'ECM Toolbox Activation Key Request' in the subject line, and be sure to paste your license number into the body of the message." & vbNewLine & vbNewLine & _
                            "Error Details Follow:" & ex.ToString(), "Email Attempt Failed", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the intranet page with the system's default handler for the link. The link is only
    ''' visible when UserHasZALVOLORLicense was set True, since it starts hidden.
    ''' </summary>
    Private Sub llblZALVOLORUserGetLicKey_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblZALVOLORUserGetLicKey.LinkClicked
        Process.Start("http://intranet.example/apps/x13testedit/CalcActivationKey.aspx")
    End Sub

    ''' <summary>
    ''' The setter keeps the stored flag and the visibility of both the label and the link in step;
    ''' the getter returns only the stored flag.
    ''' </summary>
    Public Property UserHasZALVOLORLicense() As Boolean
        Get
            Return Me.blnZALVOLORLicense
        End Get
        Set(ByVal Value As Boolean)
            Me.blnZALVOLORLicense = Value
            lblZALVOLORUser.Visible = Value
            llblZALVOLORUserGetLicKey.Visible = Value
        End Set
    End Property

#Region "get/set for Valid Products"
    ''' <summary>
    ''' Plain pass-through properties with no side effects or validation; the caller sets them, and
    ''' nothing in this class changes them on its own.
    ''' </summary>
    Public Property Valid_5_0() As Boolean
        Get
            Return Me.m_5_0
        End Get
        Set(ByVal Value As Boolean)
            Me.m_5_0 = Value
        End Set
    End Property
    Public Property Valid_DEC_Star() As Boolean
        Get
            Return Me.m_DEC_Star
        End Get
        Set(ByVal Value As Boolean)
            Me.m_DEC_Star = Value
        End Set
    End Property
    Public Property Valid_3_0() As Boolean
        Get
            Return Me.m_3_0
        End Get
        Set(ByVal Value As Boolean)
            Me.m_3_0 = Value
        End Set
    End Property
    Public Property Valid_MPT_35() As Boolean
        Get
            Return Me.m_MPT_35
        End Get
        Set(ByVal Value As Boolean)
            Me.m_MPT_35 = Value
        End Set
    End Property
    Public Property Valid_59() As Boolean
        Get
            Return Me.m_59
        End Get
        Set(ByVal Value As Boolean)
            Me.m_59 = Value
        End Set
    End Property
    Public Property Valid_CR59_ICE() As Boolean
        Get
            Return Me.m_CR59_ICE
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CR59_ICE = Value
        End Set
    End Property
    Public Property Valid_CR59_Lorrovex() As Boolean
        Get
            Return Me.m_CR59_Lorrovex
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CR59_Lorrovex = Value
        End Set
    End Property
    Public Property Valid_CR142_Lorrovex() As Boolean
        Get
            Return Me.m_CR142_Lorrovex
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CR142_Lorrovex = Value
        End Set
    End Property
    Public Property Valid_CR142_ICE() As Boolean
        Get
            Return Me.m_CR142_ICE
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CR142_ICE = Value
        End Set
    End Property
    Public Property Valid_X13() As Boolean
        Get
            Return Me.m_X13
        End Get
        Set(ByVal Value As Boolean)
            Me.m_X13 = Value
        End Set
    End Property
    Public Property Valid_Xterior() As Boolean
        Get
            Return Me.m_Xterior
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Xterior = Value
        End Set
    End Property
    Public Property Valid_SpaECM() As Boolean
        Get
            Return Me.m_SpaECM
        End Get
        Set(ByVal Value As Boolean)
            Me.m_SpaECM = Value
        End Set
    End Property
    Public Property Valid_FENVOVEL() As Boolean
        Get
            Return Me.m_FENVOVEL
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FENVOVEL = Value
        End Set
    End Property

    Public Property Valid_Endura() As Boolean
        Get
            Return Me.m_Endura
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Endura = Value
        End Set
    End Property

    Public Property Valid_Endura_Pro() As Boolean
        Get
            Return Me.m_Endura_Pro
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Endura_Pro = Value
        End Set
    End Property

    Public Property Valid_MPT_28() As Boolean
        Get
            Return Me.m_MPT_28
        End Get
        Set(ByVal Value As Boolean)
            Me.m_MPT_28 = Value
        End Set
    End Property

    Public Property Valid_MPT_29() As Boolean
        Get
            Return Me.m_MPT_29
        End Get
        Set(ByVal Value As Boolean)
            Me.m_MPT_29 = Value
        End Set
    End Property

    Public Property Valid_SyMAX_i56() As Boolean
        Get
            Return Me.m_SyMAX_i56
        End Get
        Set(ByVal Value As Boolean)
            Me.m_SyMAX_i56 = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns a fixed address used both as the email recipient and inside the manual-send
    ''' instructions, so changing it here updates both places.
    ''' </summary>
    Private Function DetermineEMailAddress() As String
        Dim strTo As String = "ECM.ToolboxActivation@licensing.example"

        Return strTo
    End Function

End Class
