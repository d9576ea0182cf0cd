Partial Class Drives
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

    Friend WithEvents cbDrives As System.Windows.Forms.ComboBox
    Friend WithEvents ilDrives As System.Windows.Forms.ImageList
    Friend WithEvents lvDriveInfo As System.Windows.Forms.ListView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lvComputer As System.Windows.Forms.ListView
    Friend WithEvents lvProcess As System.Windows.Forms.ListView
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim config As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Drives))
        Me.cbDrives = New System.Windows.Forms.ComboBox()
        Me.ilDrives = New System.Windows.Forms.ImageList(Me.components)
        Me.lvDriveInfo = New System.Windows.Forms.ListView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lvComputer = New System.Windows.Forms.ListView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lvProcess = New System.Windows.Forms.ListView()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbDrives
        '
        Me.cbDrives.DisplayMember = CType(config.GetValue("cbDrives.DisplayMember", GetType(System.String)), String)
        Me.cbDrives.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDrives.IntegralHeight = CType(config.GetValue("cbDrives.IntegralHeight", GetType(System.Boolean)), Boolean)
        Me.cbDrives.Location = New System.Drawing.Point(0, 8)
        Me.cbDrives.Name = "cbDrives"
        Me.cbDrives.Size = New System.Drawing.Size(288, 21)
        Me.cbDrives.TabIndex = 0
        Me.cbDrives.Text = CType(config.GetValue("cbDrives.Text", GetType(System.String)), String)
        '
        'ilDrives
        '
        Me.ilDrives.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilDrives.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilDrives.ImageStream = CType(resources.GetObject("ilDrives.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilDrives.TransparentColor = System.Drawing.Color.Transparent
        '
        'lvDriveInfo
        '
        Me.lvDriveInfo.GridLines = True
        Me.lvDriveInfo.HideSelection = False
        Me.lvDriveInfo.HoverSelection = True
        Me.lvDriveInfo.Location = New System.Drawing.Point(0, 40)
        Me.lvDriveInfo.Name = "lvDriveInfo"
        Me.lvDriveInfo.Size = New System.Drawing.Size(400, 184)
        Me.lvDriveInfo.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3})
        Me.TabControl1.Location = New System.Drawing.Point(28, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(408, 212)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvDriveInfo, Me.cbDrives})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(400, 186)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Drive Info"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvComputer})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(400, 186)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Operating System"
        '
        'lvComputer
        '
        Me.lvComputer.AllowColumnReorder = True
        Me.lvComputer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvComputer.FullRowSelect = True
        Me.lvComputer.GridLines = True
        Me.lvComputer.HideSelection = False
        Me.lvComputer.Name = "lvComputer"
        Me.lvComputer.Size = New System.Drawing.Size(400, 186)
        Me.lvComputer.TabIndex = 0
        Me.lvComputer.View = System.Windows.Forms.View.Details
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvProcess})
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(400, 186)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Running Processes"
        '
        'lvProcess
        '
        Me.lvProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvProcess.Name = "lvProcess"
        Me.lvProcess.Size = New System.Drawing.Size(400, 186)
        Me.lvProcess.TabIndex = 0
        '
        'Drives
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 266)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1})
        Me.Name = "Drives"
        Me.Text = "System.Management Namespace"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
