<%@ Application Inherits="boundcolumns.Global" %>
