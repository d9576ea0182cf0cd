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
    Friend WithEvents EncryptControl1 As EncryptionControl.EncryptControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.EncryptControl1 = New EncryptionControl.EncryptControl
        Me.SuspendLayout()
        '
        'EncryptControl1
        '
        Me.EncryptControl1.FileName = ""
        Me.EncryptControl1.Location = New System.Drawing.Point(16, 8)
        Me.EncryptControl1.Name = "EncryptControl1"
        Me.EncryptControl1.Size = New System.Drawing.Size(400, 144)
        Me.EncryptControl1.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 190)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.EncryptControl1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Encryption Control"
        Me.ResumeLayout(False)

    End Sub

End Class
