<%@ Application Inherits="PagecounterHost.Global" %>
