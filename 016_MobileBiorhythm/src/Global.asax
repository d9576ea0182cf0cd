<%@ Application Inherits="MobileBiorhythm.Global" %>
