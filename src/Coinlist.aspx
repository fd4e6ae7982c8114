<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Coinlist.aspx.vb" Inherits="Calronia.Coinlist" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>Coins</h1>
  <asp:GridView ID="GridView1" runat="server" DataSourceID="MyCoinsDb" AutoGenerateColumns="false">
    <Columns>
      <asp:HyperLinkField HeaderText="Title" DataTextField="Title" DataNavigateUrlFields="ID" DataNavigateUrlFormatString="CoinDetail.aspx?ID={0}" />
      <asp:BoundField HeaderText="Category" DataField="Category" />
    </Columns>
  </asp:GridView>
  <asp:SqlDataSource ID="MyCoinsDb" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT ID, Title, Category FROM Coins" />
</asp:Content>
