<%@ Page Title="Profile" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="profile.aspx.vb" Inherits="examquestions.profile" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource1" AutoGenerateColumns="False">
        <Columns>
            <asp:BoundField DataField="firstName" HeaderText="First name" />
            <asp:BoundField DataField="lastName" HeaderText="Last name" />
            <asp:BoundField DataField="email" HeaderText="Email" />
            <asp:BoundField DataField="country" HeaderText="Country" />
            <asp:BoundField DataField="school" HeaderText="School" />
            <asp:BoundField DataField="websiteURL" HeaderText="Website" />
            <asp:ImageField DataImageUrlField="userPhoto" HeaderText="Photo" ControlStyle-Width="100" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT * FROM profile WHERE author = ?">
        <SelectParameters><asp:QueryStringParameter Name="author" QueryStringField="author" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT COUNT(*) AS questionCount FROM question WHERE author = ?">
        <SelectParameters><asp:QueryStringParameter Name="author" QueryStringField="author" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:FormView ID="frm_questions" runat="server" DataSourceID="SqlDataSource2"><ItemTemplate>Questions posted: <%# Eval("questionCount") %></ItemTemplate></asp:FormView>
    <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT COUNT(*) AS commentCount FROM comment WHERE author = ?">
        <SelectParameters><asp:QueryStringParameter Name="author" QueryStringField="author" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:FormView ID="frm_comments" runat="server" DataSourceID="SqlDataSource3"><ItemTemplate>Comments written: <%# Eval("commentCount") %></ItemTemplate></asp:FormView>
    <p><a href="editProfile.aspx">Edit your profile</a></p>
</asp:Content>
