<%@ Page AutoEventWireup="false" Inherits="PagecounterHost.PageCounterHost" %>
<%@ Register TagPrefix="cc1" Namespace="Pagecounter" Assembly="Pagecounter" %>
<!DOCTYPE html>
<html>
<head><title>PageCounterHost</title></head>
<body>
    <form id="Form1" method="post" runat="server">
        <cc1:PageCounter id="PageCounter1" runat="server"></cc1:PageCounter>
    </form>
</body>
</html>
