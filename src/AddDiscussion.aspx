<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="AddDiscussion.aspx.vb" Inherits="Calronia.AddDiscussion" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>Add a coin</h1>
  <p>Picture: <asp:FileUpload ID="f_mainpic" runat="server" /></p>
  <p>Category: <asp:TextBox ID="tb_category" runat="server" /></p>
  <p>Title: <asp:TextBox ID="tb_title" runat="server" /></p>
  <p>Availability: <asp:TextBox ID="tb_availability" runat="server" /></p>
  <p>Description: <asp:TextBox ID="tb_desciption" runat="server" TextMode="MultiLine" /></p>
  <p>Condition: <asp:TextBox ID="tb_condition" runat="server" /></p>
  <p>Web page: <asp:TextBox ID="tb_webpage" runat="server" /></p>
  <asp:Button ID="Button1" runat="server" Text="Add the coin" />
</asp:Content>
