Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents lvListView As System.Windows.Forms.ListView

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
	If disposing Then
	    If Not components Is Nothing Then
		components.Dispose()
	    End If
	End If
	MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
	Me.lvListView = New System.Windows.Forms.ListView
	Me.SuspendLayout()
	'
	'lvListView
	'
	Me.lvListView.Location = New System.Drawing.Point(8, 24)
	Me.lvListView.Name = "lvListView"
	Me.lvListView.Size = New System.Drawing.Size(264, 97)
	Me.lvListView.TabIndex = 0
	'
	'Form1
	'
	Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
	Me.ClientSize = New System.Drawing.Size(292, 266)
	Me.Controls.Add(Me.lvListView)
	Me.Name = "Form1"
	Me.Text = "Form1"
	Me.ResumeLayout(False)

    End Sub

End Class
