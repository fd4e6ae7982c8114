<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Login.aspx.vb" Inherits="Calronia.Login" %>
<%-- Sign-in stand-in: checks the members listed in web.config. --%>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <asp:Login ID="Login1" runat="server" />
</asp:Content>
