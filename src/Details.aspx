<%@ Page Title="Question" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="Details.aspx.vb" Inherits="examquestions.Details" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource1" AutoGenerateColumns="False">
        <Columns>
            <asp:TemplateField HeaderText="Question">
                <ItemTemplate><%# Eval("questionText") %> <asp:HyperLink runat="server" NavigateUrl='<%# Eval("attachment") %>' Text="Attachment" Visible='<%# Eval("attachment").ToString().Length > 0 %>' /></ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="answer" HeaderText="Answer" HtmlEncode="False" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT question.*, examBoard.examBoardName, examType.examTypeName, subject.subjectName FROM ((question LEFT JOIN examBoard ON examBoard.examBoardID = question.examBoardID) LEFT JOIN examType ON examType.examTypeID = question.examTypeID) LEFT JOIN subject ON subject.SubjectID = question.SubjectID WHERE question.questionID = ?">
        <SelectParameters><asp:QueryStringParameter Name="questionID" QueryStringField="questionID" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:FormView ID="frm_subject" runat="server" DataSourceID="SqlDataSource1"><ItemTemplate>Subject: <%# Eval("subjectName") %></ItemTemplate></asp:FormView>
    <asp:FormView ID="frm_examBoard" runat="server" DataSourceID="SqlDataSource1"><ItemTemplate>Exam board: <%# Eval("examBoardName") %></ItemTemplate></asp:FormView>
    <asp:FormView ID="frm_examtype" runat="server" DataSourceID="SqlDataSource1"><ItemTemplate>Exam type: <%# Eval("examTypeName") %></ItemTemplate></asp:FormView>
    <asp:FormView ID="frm_marks" runat="server" DataSourceID="SqlDataSource1"><ItemTemplate>Marks: <%# Eval("pointValue") %></ItemTemplate></asp:FormView>
    <asp:FormView ID="frm_author" runat="server" DataSourceID="SqlDataSource1"><ItemTemplate>Author: <%# Eval("author") %></ItemTemplate></asp:FormView>
    <p>
        <asp:LinkButton ID="btn_like" runat="server" Text="Like" />
        <asp:Label ID="lbl_like" runat="server" Text="You like this question." />
        <asp:SqlDataSource ID="SqlDataSource5" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
            SelectCommand="SELECT COUNT(*) AS likeCount FROM likes WHERE questionID = ?">
            <SelectParameters><asp:QueryStringParameter Name="questionID" QueryStringField="questionID" /></SelectParameters>
        </asp:SqlDataSource>
        <asp:FormView ID="frm_likes" runat="server" DataSourceID="SqlDataSource5"><ItemTemplate>Likes: <%# Eval("likeCount") %></ItemTemplate></asp:FormView>
    </p>
    <p>
        <asp:Label ID="lbl_rate" runat="server" Text="Rate this question:" />
        <ajaxToolkit:Rating ID="Rating1" runat="server" MaxRating="5" CurrentRating="3" />
        <asp:Button ID="btn_rating" runat="server" Text="Rate" />
        <asp:Label ID="Label1" runat="server" Text="You have rated this question." />
        <asp:SqlDataSource ID="SqlDataSource4" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
            SelectCommand="SELECT AVG(ratingValue) AS averageRating, COUNT(*) AS ratingCount FROM ratings WHERE questionID = ?">
            <SelectParameters><asp:QueryStringParameter Name="questionID" QueryStringField="questionID" /></SelectParameters>
        </asp:SqlDataSource>
        <asp:FormView ID="frm_ratings" runat="server" DataSourceID="SqlDataSource4"><ItemTemplate>Average rating: <%# Eval("averageRating") %></ItemTemplate></asp:FormView>
        <asp:FormView ID="frm_ratings_2" runat="server" DataSourceID="SqlDataSource4"><ItemTemplate>Ratings: <%# Eval("ratingCount") %></ItemTemplate></asp:FormView>
    </p>
    <h2>Tags</h2>
    <asp:SqlDataSource ID="SqlDataSource6" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT tagID, tagBody FROM tag" />
    <asp:CheckBoxList ID="cb_tags" runat="server" DataSourceID="SqlDataSource6" DataTextField="tagBody" DataValueField="tagID" RepeatDirection="Horizontal" RepeatLayout="Flow" />
    New tags, separated by commas: <asp:TextBox ID="tb_addNewTags" runat="server" />
    <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT tag.tagBody FROM tag INNER JOIN questionTagJoin ON questionTagJoin.tagID = tag.tagID WHERE questionTagJoin.questionID = ?">
        <SelectParameters><asp:QueryStringParameter Name="questionID" QueryStringField="questionID" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:Button ID="btn_addTag" runat="server" Text="Add tags" />
    <p>This question's tags:
        <asp:Repeater runat="server" DataSourceID="SqlDataSource3">
            <ItemTemplate><a href='<%# Eval("tagBody", "questionsByTag.aspx?tagBody={0}") %>'><%# Eval("tagBody") %></a> </ItemTemplate>
        </asp:Repeater></p>
    <h2>Comments</h2>
    <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
    <p>Title <asp:TextBox ID="tb_commentTitle" runat="server" /></p>
    <p><asp:TextBox ID="tb_commentBody" runat="server" TextMode="MultiLine" Rows="4" Columns="60" />
        <ajaxToolkit:HtmlEditorExtender ID="tb_commentBody_HtmlEditorExtender" runat="server" TargetControlID="tb_commentBody" /></p>
    <asp:Button ID="btn_submit_comment" runat="server" Text="Add comment" />
    <asp:GridView ID="GridView2" runat="server" AutoGenerateColumns="False">
        <Columns>
            <asp:BoundField DataField="commentTitle" HeaderText="Title" />
            <asp:BoundField DataField="commentBody" HeaderText="Comment" />
            <asp:BoundField DataField="author" HeaderText="Author" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>" ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT * FROM comment WHERE questionID = ?">
        <SelectParameters><asp:QueryStringParameter Name="questionID" QueryStringField="questionID" /></SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
