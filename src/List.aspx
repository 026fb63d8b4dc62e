<%@ Page Title="Questions" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="List.aspx.vb" Inherits="examquestions.List" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:PlaceHolder ID="ph_SuperUsers" runat="server">
        <p>Superuser: <a href="stats.aspx">statistics</a></p>
    </asp:PlaceHolder>
    <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
        ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT DISTINCT tagBody FROM tag ORDER BY tagBody" />
    <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource1" AutoGenerateColumns="False"
        AllowPaging="True" PageSize="10" OnPageIndexChanging="OnPaging">
        <Columns>
            <asp:TemplateField>
                <HeaderTemplate><asp:CheckBox ID="chkAll" runat="server" /></HeaderTemplate>
                <ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" /></ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="questionID" HeaderText="No." />
            <asp:HyperLinkField DataTextField="questionText" DataNavigateUrlFields="questionID"
                DataNavigateUrlFormatString="Details.aspx?questionID={0}" HeaderText="Question" />
            <asp:BoundField DataField="pointValue" HeaderText="Marks" />
            <asp:BoundField DataField="author" HeaderText="Author" />
            <asp:BoundField DataField="answer" HeaderText="Answer" HtmlEncode="False" />
            <asp:BoundField DataField="attachment" HeaderText="Attachment" />
        </Columns>
    </asp:GridView>
    <script type="text/javascript">
        document.querySelectorAll('input[name$="$chkAll"]').forEach(function (all) {
            all.onclick = function () {
                all.closest('table').querySelectorAll('input[name$="$CheckBox1"]').forEach(function (box) { box.checked = all.checked; });
            };
        });
    </script>
    <p>
        <asp:Button ID="btnExportExcel" runat="server" Text="Export selected" OnClick="btnExportExcel_Click" />
        <asp:Button ID="btnExportAll" runat="server" Text="Export all" OnClick="btnExportAll_Click" />
    </p>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
        ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>" SelectCommand="SELECT * FROM question" CancelSelectOnNullParameter="False">
        <SelectParameters>
            <asp:QueryStringParameter Name="tagBody" QueryStringField="tagBody" Type="String" />
        </SelectParameters>
    </asp:SqlDataSource>
    <h2>Tags</h2>
    <asp:Repeater ID="Repeater2" runat="server" DataSourceID="SqlDataSource2">
        <ItemTemplate><a href='<%# Eval("tagBody", "List.aspx?tagBody={0}") %>'><%# Eval("tagBody") %></a> </ItemTemplate>
    </asp:Repeater>
    <h2>Most viewed</h2>
    <asp:GridView ID="GridView2" runat="server" DataSourceID="SqlDataSource3" AutoGenerateColumns="False">
        <Columns>
            <asp:HyperLinkField DataTextField="questionText" DataNavigateUrlFields="questionID"
                DataNavigateUrlFormatString="Details.aspx?questionID={0}" HeaderText="Question" />
            <asp:BoundField DataField="views" HeaderText="Views" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:ExamQuestionsConnectionString %>"
        ProviderName="<%$ ConnectionStrings:ExamQuestionsConnectionString.ProviderName %>"
        SelectCommand="SELECT TOP 5 question.questionID, question.questionText, COUNT(*) AS views FROM question INNER JOIN questionsViewed ON questionsViewed.questionID = question.questionID GROUP BY question.questionID, question.questionText ORDER BY COUNT(*) DESC" />
</asp:Content>
