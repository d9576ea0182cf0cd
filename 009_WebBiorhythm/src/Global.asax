<%@ Application Inherits="WebBiorhythm.Global" %>
