<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Videos.aspx.vb" Inherits="Calronia.Videos" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
  <asp:FormView ID="FormView3" runat="server" DataSourceID="SqlDataSource2">
    <ItemTemplate>
      <h1><%# HttpUtility.HtmlEncode(Eval("VideoTitle")) %></h1>
      <iframe width="560" height="315" src="https://www.youtube.com/embed/<%# HttpUtility.HtmlEncode(Eval("VideoID")) %>" allowfullscreen></iframe>
      <p><%# HttpUtility.HtmlEncode(Eval("VideoDesc")) %></p>
    </ItemTemplate>
  </asp:FormView>
  <asp:SqlDataSource ID="SqlDataSource2" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT * FROM Videos WHERE ID = @ID">
    <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
  </asp:SqlDataSource>
  <p>Likes: <asp:Label ID="lbl_VideolikeCounts" runat="server" />
    <asp:Button ID="Btn_Videolike" runat="server" Text="Like" />
    <asp:Label ID="lbl_Videolike" runat="server" Text="You like this video" />
    <asp:Image ID="img_Videolike" runat="server" AlternateText="Liked" /></p>
  <p>Views: <asp:Label ID="lbl_VideoViews" runat="server" /></p>
  <p>Your rating: <ajaxToolkit:Rating ID="Ratn_VideoStar" runat="server" OnChanged="RatingControlChanged" /></p>
  <p>Average rating: <ajaxToolkit:Rating ID="Ratn_Videoavg" runat="server" /> <asp:Label ID="lbl_MyVideoRating" runat="server" /></p>
</asp:Content>
