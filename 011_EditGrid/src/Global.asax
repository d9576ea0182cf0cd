<%@ Application Inherits="EditGrid.Global" %>
