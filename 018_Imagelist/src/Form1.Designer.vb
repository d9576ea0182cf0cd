<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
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

    Friend WithEvents ilImages As System.Windows.Forms.ImageList
    Friend WithEvents cbIcons As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ilImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cbIcons = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'ilImages
        '
        Me.ilImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'cbIcons
        '
        Me.cbIcons.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbIcons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIcons.ItemHeight = 36
        Me.cbIcons.Location = New System.Drawing.Point(20, 56)
        Me.cbIcons.Name = "cbIcons"
        Me.cbIcons.Size = New System.Drawing.Size(80, 42)
        Me.cbIcons.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 166)
        Me.Controls.Add(Me.cbIcons)
        Me.Name = "Form1"
        Me.Text = "Imagelist"
        Me.ResumeLayout(False)

    End Sub
End Class
