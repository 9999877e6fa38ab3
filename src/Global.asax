<%-- Starts the site's application class; the ClassName keeps the runtime's default name, ASP.global_asax, free for it. --%>
<%@ Application ClassName="SiteApplication" Inherits="ASP.global_asax" %>
