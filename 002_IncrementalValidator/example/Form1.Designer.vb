Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TextValidator1 As IncrementalValidator.TextValidator
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TextValidator1 = New IncrementalValidator.TextValidator(Me.components)
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(16, 19)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(72, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.TextValidator1.SetErrorColor(Me.txtName, System.Drawing.Color.LightPink)
        Me.txtName.Location = New System.Drawing.Point(96, 16)
        Me.txtName.Name = "txtName"
        Me.TextValidator1.SetRegularExpression(Me.txtName, IncrementalValidator.ValidateStrings.None)
        Me.TextValidator1.SetRequiredField(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(176, 20)
        Me.txtName.TabIndex = 1
        '
        'lblPhone
        '
        Me.lblPhone.Location = New System.Drawing.Point(16, 51)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(72, 16)
        Me.lblPhone.TabIndex = 2
        Me.lblPhone.Text = "Phone:"
        '
        'txtPhone
        '
        Me.TextValidator1.SetErrorColor(Me.txtPhone, System.Drawing.Color.LightPink)
        Me.txtPhone.Location = New System.Drawing.Point(96, 48)
        Me.txtPhone.Name = "txtPhone"
        Me.TextValidator1.SetRegularExpression(Me.txtPhone, IncrementalValidator.ValidateStrings.USPhone)
        Me.txtPhone.Size = New System.Drawing.Size(176, 20)
        Me.txtPhone.TabIndex = 3
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(16, 83)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(72, 16)
        Me.lblEmail.TabIndex = 4
        Me.lblEmail.Text = "E-mail:"
        '
        'txtEmail
        '
        Me.TextValidator1.SetErrorColor(Me.txtEmail, System.Drawing.Color.LightPink)
        Me.txtEmail.Location = New System.Drawing.Point(96, 80)
        Me.txtEmail.Name = "txtEmail"
        Me.TextValidator1.SetRegularExpression(Me.txtEmail, IncrementalValidator.ValidateStrings.InternetEmail)
        Me.txtEmail.Size = New System.Drawing.Size(176, 20)
        Me.txtEmail.TabIndex = 5
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtEmail, Me.lblEmail, Me.txtPhone, Me.lblPhone, Me.txtName, Me.lblName})
        Me.Name = "Form1"
        Me.Text = "Text Validator"
        Me.ResumeLayout(False)

    End Sub

End Class
