<%@ Page AutoEventWireup="false" Inherits="boundcolumns.WebForm1" %>
<!DOCTYPE html>
<html>
<head><title>Categories</title></head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:DataGrid id="DataGrid1" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="5">
            <PagerStyle Mode="NumericPages"></PagerStyle>
            <Columns>
                <asp:BoundColumn DataField="CategoryID" HeaderText="ID"></asp:BoundColumn>
                <asp:BoundColumn DataField="CategoryName" HeaderText="Category"></asp:BoundColumn>
                <asp:BoundColumn DataField="Description" HeaderText="Description"></asp:BoundColumn>
            </Columns>
        </asp:DataGrid>
    </form>
</body>
</html>
