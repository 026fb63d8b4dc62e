<%@ Page Title="Saved" MasterPageFile="~/Site.Master" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <p>Your question was saved. <a href="List.aspx">Back to the questions</a></p>
</asp:Content>
