<%@ Application Language="C#" Inherits="HICPIT2.Global_asax" %>
