Partial Public Class WMIClasses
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
    Friend WithEvents lbWMIList As System.Windows.Forms.ListBox
    Friend WithEvents lbNameSpaces As System.Windows.Forms.Label
    Friend WithEvents lbClasses As System.Windows.Forms.ListBox
    Friend WithEvents lbClassesCaption As System.Windows.Forms.Label
    Friend WithEvents lbNS As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbCls As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbWMIList = New System.Windows.Forms.ListBox
        Me.lbNS = New System.Windows.Forms.Label
        Me.lbNameSpaces = New System.Windows.Forms.Label
        Me.lbClasses = New System.Windows.Forms.ListBox
        Me.lbClassesCaption = New System.Windows.Forms.Label
        Me.lbCls = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbWMIList
        '
        Me.lbWMIList.Location = New System.Drawing.Point(16, 32)
        Me.lbWMIList.Name = "lbWMIList"
        Me.lbWMIList.Size = New System.Drawing.Size(152, 95)
        Me.lbWMIList.TabIndex = 0
        '
        'lbNS
        '
        Me.lbNS.Location = New System.Drawing.Point(16, 136)
        Me.lbNS.Name = "lbNS"
        Me.lbNS.Size = New System.Drawing.Size(152, 23)
        Me.lbNS.TabIndex = 3
        Me.lbNS.Text = "lbNS"
        '
        'lbNameSpaces
        '
        Me.lbNameSpaces.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNameSpaces.Location = New System.Drawing.Point(24, 8)
        Me.lbNameSpaces.Name = "lbNameSpaces"
        Me.lbNameSpaces.Size = New System.Drawing.Size(136, 23)
        Me.lbNameSpaces.TabIndex = 4
        Me.lbNameSpaces.Text = "Namespaces"
        Me.lbNameSpaces.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbClasses
        '
        Me.lbClasses.Location = New System.Drawing.Point(184, 32)
        Me.lbClasses.Name = "lbClasses"
        Me.lbClasses.Size = New System.Drawing.Size(248, 95)
        Me.lbClasses.Sorted = True
        Me.lbClasses.TabIndex = 5
        '
        'lbClassesCaption
        '
        Me.lbClassesCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClassesCaption.Location = New System.Drawing.Point(192, 8)
        Me.lbClassesCaption.Name = "lbclases"
        Me.lbClassesCaption.Size = New System.Drawing.Size(232, 23)
        Me.lbClassesCaption.TabIndex = 6
        Me.lbClassesCaption.Text = "Classes"
        Me.lbClassesCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCls
        '
        Me.lbCls.Location = New System.Drawing.Point(184, 136)
        Me.lbCls.Name = "lbCls"
        Me.lbCls.Size = New System.Drawing.Size(248, 23)
        Me.lbCls.TabIndex = 7
        Me.lbCls.Text = "lbCls"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(168, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Button1"
        '
        'WMIClasses
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 170)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button1, Me.lbCls, Me.lbClassesCaption, Me.lbClasses, Me.lbNameSpaces, Me.lbNS, Me.lbWMIList})
        Me.Name = "WMIClasses"
        Me.Text = "WMIClasses"
        Me.ResumeLayout(False)

    End Sub

End Class
