''' <summary>
''' Shows one category's products in a pageable grid. The product table kept in Session("Products")
''' is the only data that lasts between requests, so edits and deletes change only that copy.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents ddCategories As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblRecords As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' These fields start empty on every request. Postback handlers reload them from the session
    ''' through UpdateDataView.
    ''' </summary>
    Private dtCategoryTable As New DataTable
    Private dtProductTable As New DataTable
    Private dvProductView As New DataView

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Postbacks skip the database and work from the session copy stored below.
        If Not Page.IsPostBack Then  'Only first time the page loads...

            Dim strConnection As String = System.Configuration.ConfigurationManager.ConnectionStrings("Northwind").ConnectionString
            Dim cnData As New System.Data.SqlClient.SqlConnection(strConnection)

            cnData.Open()
            Try
                'Populate the dropdown list
                Dim daCategories As New System.Data.SqlClient.SqlDataAdapter("SELECT CategoryID, CategoryName from Categories", cnData)

                If cnData.State = ConnectionState.Open Then
                    daCategories.Fill(dtCategoryTable)
                    With ddCategories
                        .DataSource = dtCategoryTable
                        .DataTextField = "CategoryName"
                        ' This makes SelectedValue a CategoryID, which the product filters compare
                        ' against.
                        .DataValueField = "CategoryID"  'Behind the scenes
                        .DataBind()
                    End With
                End If

                'Populate the datagrid
                Dim daProducts As New System.Data.SqlClient.SqlDataAdapter("SELECT ProductID, CategoryID, ProductName, UnitPrice from Products", cnData)


                If cnData.State = ConnectionState.Open Then
                    daProducts.Fill(dtProductTable)
                    ' This stored table is what every later handler edits and rebinds, so it must be
                    ' set before any postback arrives.
                    Session("Products") = dtProductTable
                    ' UpdateDataView also uses DefaultView, so this request and later ones filter the
                    ' same view.
                    dvProductView = dtProductTable.DefaultView
                    'Default to the first choice in the list
                    ddCategories.SelectedIndex = 0
                    dvProductView.RowFilter = "CategoryID='" & ddCategories.SelectedValue & "'"
                    With DataGrid1
                        .DataSource = dvProductView
                        .DataBind()
                    End With
                End If

            Finally
                ' Closed even when a query or the binding throws, so the pool gets it back.
                cnData.Close()
            End Try
            ' This counts all products in the category, not just the rows on the current page.
            lblRecords.Text = dvProductView.Count.ToString & " items in this category."

        End If
    End Sub

    Private Sub ddCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddCategories.SelectedIndexChanged
        'Populate the Products datagrid
        UpdateDataView()

        'Set to first page and rebind
        With DataGrid1
            .DataSource = dvProductView
            ' A new category may have fewer pages than the old page index, so the grid goes back
            ' to the first page.
            .CurrentPageIndex = 0
            .DataBind()
        End With

    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand

        UpdateDataView()

        With DataGrid1
            ' ItemIndex counts from the top of the current page, which is the form both properties
            ' expect.
            .SelectedIndex = e.Item.ItemIndex
            .EditItemIndex = e.Item.ItemIndex
            .DataSource = dvProductView
            .DataBind()
        End With

    End Sub

    Private Sub DataGrid1_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.CancelCommand

        UpdateDataView()

        With DataGrid1
            .SelectedIndex = -1
            ' -1 means no row is selected or edited.
            .EditItemIndex = -1
            .DataSource = dvProductView
            .DataBind()
        End With

    End Sub

    Private Sub DataGrid1_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.UpdateCommand
        Dim dvrRowView As DataRowView
        Dim strRowFilter As String

        UpdateDataView()

        ' ItemIndex counts within the page, so the page offset is added. For example, page index 2
        ' with PageSize 10 and item 3 gives view row 23.
        dvrRowView = dvProductView.Item(DataGrid1.CurrentPageIndex * DataGrid1.PageSize + e.Item.ItemIndex)
        ' Column 0 is ProductID, following the SELECT order. Narrowing the filter to that product
        ' leaves the target as row 0.
        strRowFilter = "ProductID='" & CType(dvrRowView(0), String) & "'"
        dvProductView.RowFilter = strRowFilter

        Dim textbox1 As System.Web.UI.WebControls.TextBox = CType(e.Item.Cells(1).FindControl("Textbox1"), System.Web.UI.WebControls.TextBox)
        ' Column 3 is UnitPrice. Text that is not a number makes the conversion throw before the
        ' session copy changes.
        dvProductView.Item(0).Item(3) = CType(textbox1.Text, Decimal)

        Session("Products") = dtProductTable

        ' This puts back the category filter, replacing the single-product filter.
        UpdateDataView()

        With DataGrid1
            .SelectedIndex = -1
            .EditItemIndex = -1
            .DataSource = dvProductView
            .DataBind()
        End With

    End Sub

    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Dim dvrRowView As DataRowView
        Dim strRowFilter As String

        'Prepare the datagrid data to find the row to delete in the DataTable object
        UpdateDataView()
        'Locate the row to delete
        dvrRowView = dvProductView.Item(DataGrid1.CurrentPageIndex * DataGrid1.PageSize + e.Item.ItemIndex)
        strRowFilter = "ProductID='" & CType(dvrRowView(0), String) & "'"
        dvProductView.RowFilter = strRowFilter
        'Delete the row
        dvProductView.Delete(0)
        Session("Products") = dtProductTable

        'Repaint the dataGrid
        UpdateDataView()

        With DataGrid1
            .EditItemIndex = -1
            ' Deleting the only row of the last page leaves that page empty, so the grid steps back.
            If .CurrentPageIndex > 0 And .CurrentPageIndex * .PageSize >= dvProductView.Count Then .CurrentPageIndex -= 1
            .DataSource = dvProductView
            .DataBind()
        End With

    End Sub

    Private Sub UpdateDataView()
        ' The page instance is new on every request, so the table and view come back from the
        ' session each time. Once the session has expired it holds none, and the page starts again.
        If Session("Products") Is Nothing Then Response.Redirect(Request.RawUrl)
        dtProductTable = CType(Session("Products"), DataTable)
        dvProductView = dtProductTable.DefaultView
        'Reset the filter, because we're playing around with the datatables
        dvProductView.RowFilter = "CategoryID='" & ddCategories.SelectedValue & "'"
        lblRecords.Text = dvProductView.Count.ToString & " items in this category."
    End Sub

    Private Sub DataGrid1_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGrid1.PageIndexChanged
        'Close any open editing item
        UpdateDataView()
        With DataGrid1
            .EditItemIndex = -1
            'Set new page number
            .CurrentPageIndex = e.NewPageIndex
            .DataSource = dvProductView
            .DataBind()
        End With

    End Sub


End Class
