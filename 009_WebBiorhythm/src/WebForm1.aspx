<%@ Page AutoEventWireup="false" Inherits="WebBiorhythm.WebForm1" %>
<!DOCTYPE html>
<html>
<head><title>Biorhythm</title></head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:Label id="Label2" runat="server">Choose the year and day you were born:</asp:Label><br />
        <asp:DropDownList id="DropDownList1" runat="server" AutoPostBack="True"></asp:DropDownList><br />
        <asp:Calendar id="Calendar1" runat="server"></asp:Calendar>
        <asp:Button id="Button1" runat="server" Text="Show biorhythm"></asp:Button><br />
        <asp:Label id="Label1" runat="server"></asp:Label><br />
        <asp:Image id="Image1" runat="server"></asp:Image><br />
        <asp:TextBox id="TextBox1" runat="server" TextMode="MultiLine" Rows="16" Columns="60" ReadOnly="True"></asp:TextBox>
    </form>
</body>
</html>
