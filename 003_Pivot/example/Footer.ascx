<%@ Control Language="C#" Inherits="Example.Footer" %>
<hr /><small>Served through System.Web.Hosting.</small>
