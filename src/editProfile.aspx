<%@ Page Title="Edit profile" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="editProfile.aspx.vb" Inherits="examquestions.editProfile" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <p>First name <asp:TextBox ID="tb_firstname" runat="server" /></p>
    <p>Last name <asp:TextBox ID="tb_lastname" runat="server" /></p>
    <p>Email <asp:TextBox ID="tb_mail" runat="server" /></p>
    <p>Country <asp:TextBox ID="tb_country" runat="server" /></p>
    <p>School <asp:TextBox ID="tb_school" runat="server" /></p>
    <p>Website <asp:TextBox ID="tb_website" runat="server" /></p>
    <p>Photo <asp:FileUpload ID="fu_picture" runat="server" /></p>
    <asp:Button ID="btn_saveProfile" runat="server" Text="Save" />
</asp:Content>
