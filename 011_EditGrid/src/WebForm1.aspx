<%@ Page AutoEventWireup="false" Inherits="EditGrid.WebForm1" %>
<!DOCTYPE html>
<html>
<head><title>Products</title></head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:Label id="Label1" runat="server">Category:</asp:Label>
        <asp:DropDownList id="ddCategories" runat="server" AutoPostBack="True"></asp:DropDownList><br />
        <asp:DataGrid id="DataGrid1" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
            <PagerStyle Mode="NumericPages"></PagerStyle>
            <Columns>
                <asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel"></asp:EditCommandColumn>
                <asp:TemplateColumn HeaderText="Unit Price">
                    <ItemTemplate><%# Eval("UnitPrice", "{0:N2}") %></ItemTemplate>
                    <EditItemTemplate><asp:TextBox id="Textbox1" runat="server" Text='<%# Eval("UnitPrice", "{0:N2}") %>'></asp:TextBox></EditItemTemplate>
                </asp:TemplateColumn>
                <asp:BoundColumn DataField="ProductName" HeaderText="Product" ReadOnly="True"></asp:BoundColumn>
                <asp:ButtonColumn Text="Delete" CommandName="Delete"></asp:ButtonColumn>
            </Columns>
        </asp:DataGrid>
        <asp:Label id="lblRecords" runat="server"></asp:Label>
    </form>
</body>
</html>
