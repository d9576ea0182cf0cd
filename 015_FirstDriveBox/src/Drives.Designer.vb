Partial Public Class Drives
    Inherits System.Windows.Forms.Form
    Friend WithEvents cbDrives As System.Windows.Forms.ComboBox

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbDrives = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cbDrives
        '
        Me.cbDrives.Location = New System.Drawing.Point(80, 56)
        Me.cbDrives.Name = "cbDrives"
        Me.cbDrives.Size = New System.Drawing.Size(121, 21)
        Me.cbDrives.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.cbDrives)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

End Class
