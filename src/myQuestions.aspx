<%@ Page Title="My questions" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="myQuestions.aspx.vb" Inherits="examquestions.myQuestions" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource1" AutoGenerateColumns="False" DataKeyNames="questionID">
        <Columns>
            <asp:BoundField DataField="questionID" HeaderText="No." />
            <asp:HyperLinkField DataTextField="questionText" DataNavigateUrlFields="questionID"
                DataNavigateUrlFormatString="Details.aspx?questionID={0}" HeaderText="Question" />
            <asp:BoundField DataField="pointValue" HeaderText="Marks" />
            <asp:BoundField DataField="author" HeaderText="Author" />
            <asp:BoundField DataField="answer" HeaderText="Answer" HtmlEncode="False" />
            <asp:BoundField DataField="attachment" HeaderText="Attachment" />
            <asp:CommandField ShowDeleteButton="True" Visible="False" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT * FROM question WHERE author = ?"
        DeleteCommand="DELETE FROM question WHERE questionID = ?">
        <SelectParameters><asp:QueryStringParameter Name="author" QueryStringField="author" /></SelectParameters>
        <DeleteParameters><asp:Parameter Name="questionID" /></DeleteParameters>
    </asp:SqlDataSource>
</asp:Content>
