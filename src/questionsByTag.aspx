<%@ Page Title="Questions by tag" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="questionsByTag.aspx.vb" Inherits="examquestions.questionsByTag" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource1" AutoGenerateColumns="False">
        <Columns>
            <asp:BoundField DataField="questionID" HeaderText="No." />
            <asp:HyperLinkField DataTextField="questionText" DataNavigateUrlFields="questionID"
                DataNavigateUrlFormatString="Details.aspx?questionID={0}" HeaderText="Question" />
            <asp:BoundField DataField="pointValue" HeaderText="Marks" />
            <asp:BoundField DataField="author" HeaderText="Author" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT DISTINCT questionID, questionText, pointValue, author FROM questionTagView WHERE tagBody = ?">
        <SelectParameters><asp:QueryStringParameter Name="tagBody" QueryStringField="tagBody" /></SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
