<%@ Page Title="New question" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="newitem.aspx.vb" Inherits="examquestions.NewItem" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:Label ID="Label1" runat="server" Text="Only teachers can post questions." />
    <asp:Panel ID="Panel1" runat="server">
        <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
        <p>Question<br />
            <asp:TextBox ID="tb_questionText" runat="server" TextMode="MultiLine" Rows="5" Columns="60" />
            <ajaxToolkit:HtmlEditorExtender ID="tb_questionText_HtmlEditorExtender" runat="server" TargetControlID="tb_questionText" /></p>
        <p>Answer<br />
            <asp:TextBox ID="tb_answer" runat="server" TextMode="MultiLine" Rows="5" Columns="60" />
            <ajaxToolkit:HtmlEditorExtender ID="tb_answer_HtmlEditorExtender" runat="server" TargetControlID="tb_answer" /></p>
        <p>Marks
            <asp:TextBox ID="tb_pointValue" runat="server" Columns="4" />
            <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="tb_pointValue" Type="Integer"
                MinimumValue="1" MaximumValue="100" ErrorMessage="Marks must be a whole number from 1 to 100." /></p>
        <p>Exam board
            <asp:DropDownList ID="tb_examBoard" runat="server" DataSourceID="SqlDataSource1" DataTextField="examBoardName" DataValueField="examBoardID" />
            <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
                ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT examBoardID, examBoardName FROM examBoard" />
            Exam type
            <asp:DropDownList ID="tb_examType" runat="server" DataSourceID="SqlDataSource2" DataTextField="examTypeName" DataValueField="examTypeID" />
            <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
                ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT examTypeID, examTypeName FROM examType" />
            Subject
            <asp:DropDownList ID="tb_subject" runat="server" DataSourceID="SqlDataSource3" DataTextField="subjectName" DataValueField="SubjectID" />
            <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
                ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT SubjectID, subjectName FROM subject" /></p>
        <p>Attachment <asp:FileUpload ID="f_attachment" runat="server" /></p>
        <asp:Button ID="btn_new_question" runat="server" Text="Post question" />
    </asp:Panel>
</asp:Content>
