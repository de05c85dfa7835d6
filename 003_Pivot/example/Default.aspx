<%@ Page Language="C#" Inherits="Example.DefaultPage" AutoEventWireup="false" %>
<%@ Register TagPrefix="pivot" Namespace="Pivot.WebUi.Controls" Assembly="Pivot" %>
<html>
<head><title>Pivot example</title></head>
<body>
<form id="Form" runat="server">
  <pivot:TabPanel id="Tabs" runat="server" Width="640">
    <asp:Panel id="PersonPanel" runat="server">
      <p>Name: <pivot:SmartTextBox id="PersonName" runat="server" /></p>
      <p>Born: <pivot:DateBox id="Born" runat="server" FriendlyName="Born" /></p>
      <p>Age: <pivot:ValidateBox id="Age" runat="server" FriendlyName="Age" /></p>
      <p>Country: <pivot:SmartDropDownList id="Country" runat="server" /></p>
      <p><asp:Button id="Save" runat="server" Text="Save" /> <pivot:SafeLabel id="Saved" runat="server" /></p>
    </asp:Panel>
    <asp:Panel id="SearchPanel" runat="server">
      <p>Filter: <pivot:FilterTextbox id="Filter" runat="server" /> <asp:Button id="Search" runat="server" Text="Search" /></p>
      <p>Condition: <pivot:SafeLabel id="Condition" runat="server" /></p>
      <p><pivot:SmartHyperLink id="Details" runat="server" NavigateUrl="Default.aspx?sticky_view=details" Text="Drill down" /></p>
    </asp:Panel>
  </pivot:TabPanel>
  <pivot:HiddenField id="Visits" runat="server" />
</form>
</body>
</html>
