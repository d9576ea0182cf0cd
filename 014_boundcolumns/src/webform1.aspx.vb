Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class WebForm1
	Inherits System.Web.UI.Page

	''' <summary>
	''' Page fields are recreated on every request, so rows loaded into them last only for that
	''' request; paging reads the view back from session instead.
	''' </summary>
	Dim dvDataView As New DataView
       Dim dtDataTable As New DataTable

#Region " Web Form Designer Generated Code "

       '''<summary>
       '''	Required method for Designer support - do not modify
       '''	the contents of this method with the code editor.
       ''' </summary>
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      	 End Sub

       'NOTE: The following placeholder declaration is required by the Web Form Designer.
       'Do not delete or move it.
       Private designerPlaceholderDeclaration As System.Object

       Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
           'CODEGEN: This method call is required by the Web Form Designer
           'Do not modify it using the code editor.
           InitializeComponent()
       End Sub

#End Region

	''' <summary>
	''' Runs on every request, postbacks included, so the query reruns and refreshes the session
	''' copy before PageIndexChanged is raised.
	''' </summary>
	Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Put user code to initialize the page here
           Dim strConnectionString As String = System.Configuration.ConfigurationManager.ConnectionStrings("Northwind").ConnectionString
           Dim objConnection As New SqlConnection(strConnectionString)

           objConnection.Open()
           Try
               Dim daDataAdapter As New SqlDataAdapter("SELECT  * from Categories", objConnection)
               If objConnection.State = ConnectionState.Open Then
                   daDataAdapter.Fill(dtDataTable)
                   dvDataView = New DataView(dtDataTable)

                   DataGrid1.DataSource = dvDataView
                   DataGrid1.DataBind()

                   Session("Customers") = dvDataView

               End If
           Finally
               ' Closed even when the query or the binding throws, so the pool gets it back.
               objConnection.Close()
           End Try

	End Sub

	Private Sub DataGrid1_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGrid1.PageIndexChanged


		dvDataView = CType(Session("Customers"), DataView)

		Session("CurrentPage") = e.NewPageIndex

		With DataGrid1
			' The index must be set before DataBind, because binding renders whichever page
			' CurrentPageIndex names.
			.CurrentPageIndex = e.NewPageIndex
			.DataSource = dvDataView
			.DataBind()
		End With

	End Sub

End Class
