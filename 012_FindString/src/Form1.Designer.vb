Partial Class Form1

	Friend WithEvents cbFindString As System.Windows.Forms.ComboBox
	Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
	Friend WithEvents Label1 As System.Windows.Forms.Label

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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.cbFindString = New System.Windows.Forms.ComboBox
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cbFindString
        '
        Me.cbFindString.Location = New System.Drawing.Point(34, 24)
        Me.cbFindString.Name = "cbFindString"
        Me.cbFindString.Size = New System.Drawing.Size(224, 21)
        Me.cbFindString.TabIndex = 0
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = CType(configurationAppSettings.GetValue("SqlConnection1.ConnectionString", GetType(System.String)), String)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(74, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 130)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.cbFindString})
        Me.Name = "Form1"
        Me.Text = "AutoFind"
        Me.ResumeLayout(False)

    End Sub

End Class
