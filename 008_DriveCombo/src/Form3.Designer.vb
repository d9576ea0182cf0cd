Partial Class Form3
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
    Friend WithEvents cbDrives As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbDrives = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cbDrives
        '
        Me.cbDrives.Location = New System.Drawing.Point(44, 16)
        Me.cbDrives.Name = "cbDrives"
        Me.cbDrives.Size = New System.Drawing.Size(121, 21)
        Me.cbDrives.TabIndex = 0
        Me.cbDrives.Text = "cbDrives"
        '
        'Form3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(208, 134)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbDrives})
        Me.Name = "Form3"
        Me.Text = "Drive Information"
        Me.ResumeLayout(False)

    End Sub

End Class
