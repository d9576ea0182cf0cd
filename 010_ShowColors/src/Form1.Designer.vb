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
    Friend WithEvents ColorCombo As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ColorCombo = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'ColorCombo
        '
        Me.ColorCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ColorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColorCombo.Location = New System.Drawing.Point(38, 16)
        Me.ColorCombo.Name = "ColorCombo"
        Me.ColorCombo.Size = New System.Drawing.Size(216, 21)
        Me.ColorCombo.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ColorCombo})
        Me.Name = "Form1"
        Me.Text = "Show Colors"
        Me.ResumeLayout(False)

    End Sub

End Class
