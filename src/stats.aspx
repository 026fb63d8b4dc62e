<%@ Page Title="Statistics" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="stats.aspx.vb" Inherits="examquestions.Stats" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:Chart ID="Chart1" runat="server" DataSourceID="SqlDataSource1">
        <Series><asp:Series Name="Questions per subject" XValueMember="subjectName" YValueMembers="questions" /></Series>
    </asp:Chart>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT subject.subjectName, COUNT(question.questionID) AS questions FROM subject LEFT JOIN question ON question.SubjectID = subject.SubjectID GROUP BY subject.subjectName" />
    <asp:Chart ID="Chart2" runat="server" DataSourceID="SqlDataSource2">
        <Series><asp:Series Name="Most viewed questions" XValueMember="questionText" YValueMembers="views" /></Series>
    </asp:Chart>
    <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT question.questionText, COUNT(*) AS views FROM question INNER JOIN questionsViewed ON questionsViewed.questionID = question.questionID GROUP BY question.questionID, question.questionText ORDER BY COUNT(*) DESC" />
    <asp:Chart ID="Chart3" runat="server" DataSourceID="SqlDataSource3">
        <Series><asp:Series Name="Best rated questions" XValueMember="questionText" YValueMembers="averageRating" /></Series>
    </asp:Chart>
    <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT question.questionText, AVG(ratings.ratingValue) AS averageRating FROM question INNER JOIN ratings ON ratings.questionID = question.questionID GROUP BY question.questionID, question.questionText ORDER BY AVG(ratings.ratingValue) DESC" />
</asp:Content>
