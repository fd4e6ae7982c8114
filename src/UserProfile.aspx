<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="UserProfile.aspx.vb" Inherits="Calronia.UserProfile" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>Edit my profile</h1>
  <asp:Label ID="lbl_Message" runat="server" />
  <p>First name: <asp:TextBox ID="TB_FirstName" runat="server" /></p>
  <p>Last name: <asp:TextBox ID="TB_LastName" runat="server" /></p>
  <p>Date of birth: <asp:TextBox ID="TB_DOB" runat="server" /></p>
  <p>Gender: <asp:TextBox ID="TB_Gender" runat="server" /></p>
  <p>About me: <asp:TextBox ID="TB_Description" runat="server" TextMode="MultiLine" /></p>
  <p>E-mail: <asp:TextBox ID="Tb_emailid" runat="server" /></p>
  <p>Picture: <asp:FileUpload ID="fup_RPicture" runat="server" /></p>
  <asp:Button ID="Bt_Submit" runat="server" Text="Save" />
</asp:Content>
