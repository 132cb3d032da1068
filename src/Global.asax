<%@ Application Inherits="ASP.global_asax" ClassName="global_application" %>
