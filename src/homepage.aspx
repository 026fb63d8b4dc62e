<%@ Page Title="Home" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="homepage.aspx.vb" Inherits="examquestions.Homepage" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <p>Teachers post exam questions here; everyone can list, tag, comment, like, rate and export them.</p>
</asp:Content>
