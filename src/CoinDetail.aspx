<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="CoinDetail.aspx.vb" Inherits="Calronia.CoinDetail" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
  <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource2" AutoGenerateColumns="false">
    <Columns>
      <asp:ImageField HeaderText="Picture" DataImageUrlField="Picture" />
      <asp:BoundField HeaderText="Title" DataField="Title" />
      <asp:BoundField HeaderText="Category" DataField="Category" />
      <asp:BoundField HeaderText="Availability" DataField="Availability" />
      <asp:BoundField HeaderText="Description" DataField="Description" />
      <asp:BoundField HeaderText="Condition" DataField="Condition" />
      <asp:BoundField HeaderText="Web page" DataField="WebPage" />
    </Columns>
  </asp:GridView>
  <asp:SqlDataSource ID="SqlDataSource2" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT * FROM Coins WHERE ID = @ID">
    <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
  </asp:SqlDataSource>

  <h2>Tags</h2>
  <asp:BulletedList ID="BulletedList1" runat="server" DataSourceID="SqlDataSource3" DataTextField="Tag" EnableViewState="false" />
  <asp:SqlDataSource ID="SqlDataSource3" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT Tags.Tag FROM Tags INNER JOIN CoinsTagJunction ON Tags.ID = CoinsTagJunction.TagsfkID WHERE CoinsTagJunction.CoinsfkID = @ID">
    <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
  </asp:SqlDataSource>

  <p>Likes: <asp:Label ID="lbl_ImageCounts" runat="server" />
    <asp:Button ID="Btn_like" runat="server" Text="Like" />
    <asp:Label ID="lbl_like" runat="server" Text="You like this coin" />
    <asp:Image ID="img_like" runat="server" AlternateText="Liked" /></p>
  <p>Page views: <asp:Label ID="lbl_PageViews" runat="server" /></p>
  <p>Your rating: <ajaxToolkit:Rating ID="Ratn_Star" runat="server" OnChanged="RatingControlChanged" /></p>
  <p>Average rating: <ajaxToolkit:Rating ID="Ratn_avg" runat="server" /> <asp:Label ID="lbl_MyRating" runat="server" /></p>

  <h2>Add tags</h2>
  <p>New tags, separated by commas: <asp:TextBox ID="tb_newTags" runat="server" /></p>
  <asp:CheckBoxList ID="CheckBoxList1" runat="server" DataSourceID="SqlDataSource1" DataTextField="Tag" DataValueField="ID" />
  <asp:SqlDataSource ID="SqlDataSource1" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT ID, Tag FROM Tags" />
  <asp:Button ID="Button2" runat="server" Text="Add the tags" />

  <h2>Comments</h2>
  <asp:GridView ID="GridView2" runat="server" DataSourceID="CommentsDb" AutoGenerateColumns="false">
    <Columns>
      <asp:BoundField HeaderText="Author" DataField="Author" />
      <asp:BoundField HeaderText="Subject" DataField="Subject" />
      <asp:BoundField HeaderText="Message" DataField="Message" />
    </Columns>
  </asp:GridView>
  <asp:SqlDataSource ID="CommentsDb" runat="server" DataSourceMode="DataReader" ConnectionString="<%$ ConnectionStrings:CoinsConn %>" ProviderName="<%$ ConnectionStrings:CoinsConn.ProviderName %>"
    SelectCommand="SELECT Author, Subject, Message FROM Comments WHERE CoinsID = @ID">
    <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
  </asp:SqlDataSource>
  <p>Subject: <asp:TextBox ID="tb_subject" runat="server" /></p>
  <p>Message: <asp:TextBox ID="tb_message" runat="server" TextMode="MultiLine" /></p>
  <asp:Button ID="Button1" runat="server" Text="Comment" />
</asp:Content>
