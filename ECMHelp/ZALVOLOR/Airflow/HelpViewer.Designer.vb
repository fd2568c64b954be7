Namespace ZALVOLOR.Airflow
Partial Class HelpViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rtfHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents linkEditor As System.Windows.Forms.LinkLabel
    Friend WithEvents linkEditorECM As System.Windows.Forms.LinkLabel
    Friend WithEvents Timer As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.Container

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents rtfCopy As System.Windows.Forms.RichTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.rtfHelp = New System.Windows.Forms.RichTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.linkEditorECM = New System.Windows.Forms.LinkLabel
        Me.linkEditor = New System.Windows.Forms.LinkLabel
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.rtfCopy = New System.Windows.Forms.RichTextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtfHelp
        '
        Me.rtfHelp.AutoWordSelection = True
        Me.rtfHelp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfHelp.Location = New System.Drawing.Point(0, 0)
        Me.rtfHelp.Name = "rtfHelp"
        Me.rtfHelp.ReadOnly = True
        Me.rtfHelp.Size = New System.Drawing.Size(446, 188)
        Me.rtfHelp.TabIndex = 0
        Me.rtfHelp.TabStop = False
        Me.rtfHelp.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.linkEditorECM)
        Me.Panel1.Controls.Add(Me.linkEditor)
        Me.Panel1.Controls.Add(Me.rtfCopy)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 188)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(446, 30)
        Me.Panel1.TabIndex = 1
        '
        'linkEditorECM
        '
        Me.linkEditorECM.ActiveLinkColor = System.Drawing.Color.Blue
        Me.linkEditorECM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkEditorECM.LinkColor = System.Drawing.Color.Navy
        Me.linkEditorECM.Location = New System.Drawing.Point(150, 7)
        Me.linkEditorECM.Name = "linkEditorECM"
        Me.linkEditorECM.Size = New System.Drawing.Size(135, 16)
        Me.linkEditorECM.TabIndex = 1
        Me.linkEditorECM.TabStop = True
        Me.linkEditorECM.Text = "Edit/Add Standard Help"
        '
        'linkEditor
        '
        Me.linkEditor.ActiveLinkColor = System.Drawing.Color.Blue
        Me.linkEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkEditor.LinkColor = System.Drawing.Color.Navy
        Me.linkEditor.Location = New System.Drawing.Point(9, 7)
        Me.linkEditor.Name = "linkEditor"
        Me.linkEditor.Size = New System.Drawing.Size(130, 16)
        Me.linkEditor.TabIndex = 0
        Me.linkEditor.TabStop = True
        Me.linkEditor.Text = "Edit/Add Custom Help"
        '
        'Timer
        '
        Me.Timer.Interval = 1600
        '
        'rtfCopy
        '
        Me.rtfCopy.Location = New System.Drawing.Point(396, 7)
        Me.rtfCopy.Name = "rtfCopy"
        Me.rtfCopy.Size = New System.Drawing.Size(36, 19)
        Me.rtfCopy.TabIndex = 2
        Me.rtfCopy.Text = ""
        Me.rtfCopy.Visible = False
        '
        'HelpViewer
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.rtfHelp)
        Me.Controls.Add(Me.Panel1)
        Me.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Name = "HelpViewer"
        Me.Size = New System.Drawing.Size(446, 218)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
