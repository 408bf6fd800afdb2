<%@ Application Inherits="MainSample.Global" %>
