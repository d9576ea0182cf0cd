Imports System.ComponentModel
Imports System.Web.UI
Public Class PageCounterHost
	Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

	'This call is required by the Web Form Designer.
	<DebuggerStepThrough()> Private Sub InitializeComponent()

	End Sub
	''' <summary>
	''' The field name must match the control's ID in the page markup. ASP.NET assigns the control
	''' by that name, and otherwise the field stays Nothing.
	''' </summary>
	Protected WithEvents PageCounter1 As Global.Pagecounter.PageCounter

	'NOTE: The following procedure is required by the Web Form Designer
	'It can be modified using the Web Form Designer.  
	'Do not modify it using the code editor.
	Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()
	End Sub

#End Region

	Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub

End Class
