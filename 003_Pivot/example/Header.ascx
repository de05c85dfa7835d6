<%@ Control Language="C#" Inherits="Example.Header" %>
<h1>Pivot example</h1>
<p class="error"><asp:Label id="ErrorLabel" runat="server" ForeColor="Red" /></p>
<p class="message"><asp:Label id="MessageLabel" runat="server" /></p>
