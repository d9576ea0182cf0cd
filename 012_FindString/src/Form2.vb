Public Class Form2
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

  Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    'Add data
    With ComboBox1
      ' DropDownList style restricts the choice to these three entries, in this order.
      .Items.Add("Signed")
      .Items.Add("Sealed")
      .Items.Add("Delivered")
      'Set the first
      .SelectedIndex = 0
    End With
  End Sub

End Class
