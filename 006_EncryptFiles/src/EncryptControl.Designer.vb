Namespace EncryptionControl

    Partial Class EncryptControl
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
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
        Friend WithEvents lblFile As System.Windows.Forms.Label
        Friend WithEvents txtFileName As System.Windows.Forms.TextBox
        Friend WithEvents cmdBrowse As System.Windows.Forms.Button
        Friend WithEvents lblPassword As System.Windows.Forms.Label
        Friend WithEvents txtPassword As System.Windows.Forms.TextBox
        Friend WithEvents cmdEncrypt As System.Windows.Forms.Button
        Friend WithEvents cmdDecrypt As System.Windows.Forms.Button
        Friend WithEvents ofdFile As System.Windows.Forms.OpenFileDialog
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.lblFile = New System.Windows.Forms.Label
            Me.txtFileName = New System.Windows.Forms.TextBox
            Me.cmdBrowse = New System.Windows.Forms.Button
            Me.lblPassword = New System.Windows.Forms.Label
            Me.txtPassword = New System.Windows.Forms.TextBox
            Me.cmdEncrypt = New System.Windows.Forms.Button
            Me.cmdDecrypt = New System.Windows.Forms.Button
            Me.ofdFile = New System.Windows.Forms.OpenFileDialog
            Me.SuspendLayout()
            '
            'lblFile
            '
            Me.lblFile.Location = New System.Drawing.Point(8, 16)
            Me.lblFile.Name = "lblFile"
            Me.lblFile.Size = New System.Drawing.Size(64, 16)
            Me.lblFile.TabIndex = 0
            Me.lblFile.Text = "File:"
            '
            'txtFileName
            '
            Me.txtFileName.Location = New System.Drawing.Point(72, 14)
            Me.txtFileName.Name = "txtFileName"
            Me.txtFileName.Size = New System.Drawing.Size(232, 20)
            Me.txtFileName.TabIndex = 1
            '
            'cmdBrowse
            '
            Me.cmdBrowse.Location = New System.Drawing.Point(312, 12)
            Me.cmdBrowse.Name = "cmdBrowse"
            Me.cmdBrowse.Size = New System.Drawing.Size(80, 24)
            Me.cmdBrowse.TabIndex = 2
            Me.cmdBrowse.Text = "Browse..."
            '
            'lblPassword
            '
            Me.lblPassword.Location = New System.Drawing.Point(8, 56)
            Me.lblPassword.Name = "lblPassword"
            Me.lblPassword.Size = New System.Drawing.Size(64, 16)
            Me.lblPassword.TabIndex = 3
            Me.lblPassword.Text = "Password:"
            '
            'txtPassword
            '
            Me.txtPassword.Location = New System.Drawing.Point(72, 54)
            Me.txtPassword.Name = "txtPassword"
            Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
            Me.txtPassword.Size = New System.Drawing.Size(232, 20)
            Me.txtPassword.TabIndex = 4
            '
            'cmdEncrypt
            '
            Me.cmdEncrypt.Location = New System.Drawing.Point(72, 96)
            Me.cmdEncrypt.Name = "cmdEncrypt"
            Me.cmdEncrypt.Size = New System.Drawing.Size(104, 24)
            Me.cmdEncrypt.TabIndex = 5
            Me.cmdEncrypt.Text = "Encrypt"
            '
            'cmdDecrypt
            '
            Me.cmdDecrypt.Location = New System.Drawing.Point(200, 96)
            Me.cmdDecrypt.Name = "cmdDecrypt"
            Me.cmdDecrypt.Size = New System.Drawing.Size(104, 24)
            Me.cmdDecrypt.TabIndex = 6
            Me.cmdDecrypt.Text = "Decrypt"
            '
            'EncryptControl
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdDecrypt, Me.cmdEncrypt, Me.txtPassword, Me.lblPassword, Me.cmdBrowse, Me.txtFileName, Me.lblFile})
            Me.Name = "EncryptControl"
            Me.Size = New System.Drawing.Size(400, 144)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
