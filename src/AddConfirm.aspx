<%@ Page MasterPageFile="~/Site.Master" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <p>Your coin has been added.</p>
  <a href="Coinlist.aspx">Back to the coins</a>
</asp:Content>
