<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="VideoGallery.aspx.vb" Inherits="Calronia.VideoGallery" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>Videos</h1>
  <asp:Repeater ID="Repeater1" runat="server" DataSourceID="SqlDataSource1">
    <ItemTemplate><p><a href="Videos.aspx?ID=<%# Eval("ID") %>"><%# HttpUtility.HtmlEncode(Eval("VideoTitle")) %></a></p></ItemTemplate>
  </asp:Repeater>
  <asp:SqlDataSource ID="SqlDataSource1" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT ID, VideoTitle FROM Videos" />
</asp:Content>
