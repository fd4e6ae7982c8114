<%@ Page MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="ViewProfile.aspx.vb" Inherits="Calronia.ViewProfile" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
  <h1>My profile</h1>
  <asp:Label ID="lbl_Message" runat="server" />
  <p><asp:Image ID="Img_Profile" runat="server" AlternateText="Profile picture" /></p>
  <p>First name: <asp:Label ID="lb_firstname" runat="server" Text="not given" /></p>
  <p>Last name: <asp:Label ID="lb_lastname" runat="server" Text="not given" /></p>
  <p>Date of birth: <asp:Label ID="lb_dob" runat="server" Text="not given" /></p>
  <p>Gender: <asp:Label ID="lb_gender" runat="server" Text="not given" /></p>
  <p>About me: <asp:Label ID="lb_desc" runat="server" Text="not given" /></p>
  <p>E-mail: <asp:Label ID="lb_email" runat="server" Text="not given" /></p>
  <asp:Button ID="btn_editprofile" runat="server" Text="Edit my profile" />
</asp:Content>
