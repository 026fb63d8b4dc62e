<%@ Application Inherits="examquestions.Global_asax" %>
