<%@ Page AutoEventWireup="false" Inherits="MobileBiorhythm.MobileWebForm1" %>
<%@ Register TagPrefix="mobile" Namespace="System.Web.UI.MobileControls" Assembly="SystemWebMobileStandIn" %>
<!DOCTYPE html>
<html>
<head><title>Biorhythm</title></head>
<body>
    <mobile:Form id="Form1" runat="server">
        <mobile:Label id="Label1" runat="server">Today's biorhythm</mobile:Label><br />
        <mobile:TextBox id="TextBox1" runat="server"></mobile:TextBox><br />
        <mobile:Link id="Link1" runat="server" NavigateUrl="#Form2">Show biorhythm</mobile:Link>
    </mobile:Form>
    <mobile:Form id="Form2" runat="server">
        <mobile:List id="List1" runat="server"></mobile:List>
    </mobile:Form>
</body>
</html>
