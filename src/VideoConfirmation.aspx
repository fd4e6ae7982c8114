<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="VideoConfirmation.aspx.vb" Inherits="Calronia.VideoConfirmation" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <p>Your video has been added.</p>
  <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="VideoGallery.aspx" Text="Go to the videos" />
</asp:Content>
