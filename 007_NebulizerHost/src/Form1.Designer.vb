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
    Friend WithEvents PlutonicNebulizer1 As PropertyExamples.PlutonicNebulizer
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim AppSettingsReader1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PlutonicNebulizer1 = New PropertyExamples.PlutonicNebulizer(Me.components)
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.SuspendLayout()
        '
        'PlutonicNebulizer1
        '
        Me.PlutonicNebulizer1.BlastColor = System.Drawing.Color.Lime
        Me.PlutonicNebulizer1.ConfigFile = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.ConfigFile", GetType(System.String)), String)
        Me.PlutonicNebulizer1.DateToNebulize = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.DateToNebulize", GetType(System.DateTime)), Date)
        Me.PlutonicNebulizer1.Distance = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.Distance", GetType(System.Int32)), Integer)
        Me.PlutonicNebulizer1.Drive = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.Drive", GetType(System.String)), String)
        Me.PlutonicNebulizer1.FootPrint.Height = 34
        Me.PlutonicNebulizer1.FootPrint.Width = 0
        Me.PlutonicNebulizer1.FourDimensions.TimeDimension = New Date(2003, 3, 9, 0, 0, 0, 0)
        Me.PlutonicNebulizer1.FourDimensions.X = 223
        Me.PlutonicNebulizer1.FourDimensions.Y = 4
        Me.PlutonicNebulizer1.FourDimensions.Z = 54
        Me.PlutonicNebulizer1.PhoneNumber = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.PhoneNumber", GetType(System.String)), String)
        Me.PlutonicNebulizer1.Targeting = PropertyExamples.Target.Earth
        Me.PlutonicNebulizer1.WideBlast = CType(AppSettingsReader1.GetValue("PlutonicNebulizer1.WideBlast", GetType(System.Boolean)), Boolean)
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.CommandsVisibleIfAvailable = True
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.LargeButtons = False
        Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(256, 214)
        Me.PropertyGrid1.TabIndex = 0
        Me.PropertyGrid1.Text = "PropertyGrid1"
        Me.PropertyGrid1.ViewBackColor = System.Drawing.SystemColors.Window
        Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(256, 214)
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Name = "Form1"
        Me.Text = "Plutonic Nebulizer"
        Me.ResumeLayout(False)

    End Sub

End Class
