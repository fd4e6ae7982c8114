<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="AddVideos.aspx.vb" Inherits="Calronia.AddVideos" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>Add a video</h1>
  <p>Video ID on the video site: <asp:TextBox ID="TB_VideoID" runat="server" /></p>
  <p>Title: <asp:TextBox ID="TB_VideoTitle" runat="server" /></p>
  <p>Description: <asp:TextBox ID="TB_VideoDesc" runat="server" TextMode="MultiLine" /></p>
  <asp:Button ID="Btn_Video" runat="server" Text="Add the video" />
  <asp:Button ID="Btn_watch" runat="server" Text="Watch videos" />
</asp:Content>
