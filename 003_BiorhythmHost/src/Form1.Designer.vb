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
    Friend WithEvents Biorhythm1 As BiorhythmControl.Biorhythm
    Friend WithEvents Biorhythm2 As BiorhythmControl.Biorhythm
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Biorhythm2 = New BiorhythmControl.Biorhythm()
        Me.SuspendLayout()
        '
        'Biorhythm2
        '
        Me.Biorhythm2.Birthdate = New Date(1952, 3, 9, 0, 0, 0, 0)
        Me.Biorhythm2.Location = New System.Drawing.Point(8, 16)
        Me.Biorhythm2.Name = "Biorhythm2"
        Me.Biorhythm2.TabIndex = 0
        Me.Biorhythm2.Text = "Biorhythm2"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 190)
        Me.Controls.Add(Me.Biorhythm2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Biorhythm Custom Control Host"
        Me.ResumeLayout(False)

    End Sub

End Class
