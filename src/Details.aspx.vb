' Shows the details page for one question, keyed by the questionID request value, and lets the
' signed-in user comment on it, tag it, like it and rate it. Page_Load runs on every request to
' set column visibility by role. On first load only, it binds the comments grid, records the view,
' and checks the likes and ratings tables to decide which like and rate controls to show. Each
' click handler opens its own connection and writes rows keyed by questionID and
' User.Identity.Name. It then updates the controls it changed itself, because Page_Load skips its
' data blocks on postback.
Imports System.Data.OleDb
Imports System.Web.UI.WebControls



Public Class Details
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Set on every request, so the extender filters markup from the rich-text body before
        ' btn_submit_comment_Click reads tb_commentBody.Text.
        tb_commentBody_HtmlEditorExtender.EnableSanitization = True


        ' This check sits outside the IsPostBack test, so column 1 of GridView1 is shown or hidden
        ' again on every request, postbacks included.
        If System.Web.Security.Roles.IsUserInRole("teacher") = True Then
            GridView1.Columns(1).Visible = True
        Else
            GridView1.Columns(1).Visible = False
        End If

        If Not IsPostBack Then
            ' A missing questionID gives Nothing, and Nothing = "" is True in VB, so both a
            ' missing and an empty value redirect. The one-argument Response.Redirect ends the
            ' response, so nothing below runs without a key.
            If (Request.Params.Item("questionID") = "") Then
                Response.Redirect("Default.aspx")
            End If

            ' return the comments for the question
            Dim conn_comments As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
            Dim sql_comments As String = "SELECT * FROM comment WHERE questionID=@f1"
            Dim cmd_comments As OleDbCommand = New OleDbCommand(sql_comments, conn_comments)
            cmd_comments.CommandType = CommandType.Text
            ' OleDb binds parameters by position, not by name, so the order of AddWithValue calls
            ' must follow the order of the placeholders in the SQL.
            cmd_comments.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
            Dim reader As OleDbDataReader
            conn_comments.Open()
            reader = cmd_comments.ExecuteReader

            ' The grid reads straight from the forward-only reader. The reader is closed after
            ' DataBind so the same open connection can run the insert below.
            GridView2.DataSource = reader
            GridView2.DataBind()
            reader.Close()

            'add question to 'questionsviewed' for user 
            Dim sql_viewed As String = "INSERT INTO questionsViewed (author, questionID) VALUES (@f1,@f2)"
            ' Reuses conn_comments, which is still open. Every first load adds a row, so each
            ' visit to the page adds another row for the same author and question.
            Dim cmd_viewed As OleDbCommand = New OleDbCommand(sql_viewed, conn_comments)
            cmd_viewed.CommandType = CommandType.Text
            cmd_viewed.Parameters.AddWithValue("@f1", User.Identity.Name)
            cmd_viewed.Parameters.AddWithValue("@f2", Request.Params.Item("questionID"))
            cmd_viewed.ExecuteNonQuery()
            conn_comments.Close()

        End If

        If Not IsPostBack Then
            ' If user had liked the question, show that they liked it and dont allow them to like it again
            Dim conn_like As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
            conn_like.Open()
            Dim sql_like As String = "SELECT * FROM likes WHERE questionID=@f1 AND author=@f2"
            Dim cmd_like As OleDbCommand = New OleDbCommand(sql_like, conn_like)
            cmd_like.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
            cmd_like.Parameters.AddWithValue("@f2", User.Identity.Name)

            Dim reader_like As OleDbDataReader = cmd_like.ExecuteReader
            ' Only the presence of a matching row matters. If one exists, the page shows the same
            ' liked state that btn_like_Click leaves after it inserts.
            If reader_like.HasRows Then
                btn_like.Visible = False
                lbl_like.Visible = True
            Else
                btn_like.Visible = True
                lbl_like.Visible = False
            End If
            conn_like.Close()
        End If

        If Not IsPostBack Then
            ' If user had rated the question, show that she / he they rated it and dont allow them to rate it again
            Dim conn_rate As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
            conn_rate.Open()
            Dim sql_rate As String = "SELECT * FROM ratings WHERE questionID=@f1 AND author=@f2"
            Dim cmd_rate As OleDbCommand = New OleDbCommand(sql_rate, conn_rate)
            cmd_rate.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
            cmd_rate.Parameters.AddWithValue("@f2", User.Identity.Name)


            Dim reader_rate As OleDbDataReader = cmd_rate.ExecuteReader
            ' If a rating exists, all three rating controls are hidden and Label1 is shown
            ' instead. Otherwise the reverse applies.
            If reader_rate.HasRows Then
                btn_rating.Visible = False
                Rating1.Visible = False
                lbl_rate.Visible = False
                Label1.Visible = True
            Else
                btn_rating.Visible = True
                Rating1.Visible = True
                lbl_rate.Visible = True
                Label1.Visible = False
            End If
            conn_rate.Close()
        End If

    End Sub

    ''' <summary>
    ''' Page_Load binds comments only on first load, so after inserting, this handler rebinds
    ''' GridView2 on the same connection. Without that, the grid would not include the new comment.
    ''' </summary>
    Protected Sub btn_submit_comment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_submit_comment.Click
        Dim conn As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        Dim sql As String = "Insert into comment(questionID, author, commentBody, commentTitle) Values (@f1,@f2,@f3,@f4)"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, conn)
        cmd.CommandType = CommandType.Text
        ' The four values are added in the same order as the column list. Positional binding puts
        ' each value into the matching column.
        cmd.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
        cmd.Parameters.AddWithValue("@f2", User.Identity.Name)
        cmd.Parameters.AddWithValue("@f3", tb_commentBody.Text)
        cmd.Parameters.AddWithValue("@f4", tb_commentTitle.Text)
        conn.Open()
        cmd.ExecuteNonQuery()

        ' re-bind comments
        Dim sql_comments As String = "SELECT * FROM comment WHERE questionID=@f1"
        Dim cmd_comments As OleDbCommand = New OleDbCommand(sql_comments, conn)
        cmd_comments.CommandType = CommandType.Text
        cmd_comments.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
        Dim reader As OleDbDataReader = cmd_comments.ExecuteReader
        GridView2.DataSource = reader
        GridView2.DataBind()
        conn.Close()

        ' erase comment + title text 
        tb_commentBody.Text = ""
        tb_commentTitle.Text = ""


    End Sub

    ''' <summary>
    ''' Links the question to each checked existing tag. It then creates and links each new tag
    ''' typed into the comma-separated box, all over one open connection.
    ''' </summary>
    Protected Sub btn_addTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_addTag.Click
        Dim conn As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        Dim sql As String = "Insert into questionTagJoin(questionID, tagID) Values (@f1,@f2)"
        conn.Open()

        ' add existing tags
        For Each cbi As ListItem In cb_tags.Items
            If cbi.Selected Then
                Dim cmd As OleDbCommand = New OleDbCommand(sql, conn)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
                cmd.Parameters.AddWithValue("@f2", cbi.Value)
                cmd.ExecuteNonQuery()
            End If
        Next

        ' add new tags 
        Dim all = tb_addNewTags.Text
        ' Example: "exam, algebra,," splits into "exam", " algebra", "" and "". The two empty
        ' pieces fail the Trim test and are skipped. " algebra" keeps its leading space when
        ' inserted, because the untrimmed piece is stored.
        Dim nTags() As String = all.Split(","c)
        Dim reader As OleDbDataReader
        For Each tag As String In nTags
            If tag.Trim() <> "" Then

                ' insert new tags tag to tag 
                Dim sql_insert As String = "INSERT INTO tag(tagBody) VALUES(@f1)"
                Dim cmd_insert As OleDbCommand = New OleDbCommand(sql_insert, conn)
                cmd_insert.CommandType = CommandType.Text
                cmd_insert.Parameters.AddWithValue("@f1", tag)
                cmd_insert.ExecuteNonQuery()

                ' get ID unique ID of tag from databank
                Dim sql_getId = "SELECT TOP 1 tagID from tag ORDER BY tagID DESC"
                ' Takes the highest tagID as the ID of the tag just inserted. This depends on
                ' tagID rising with each insert.
                Dim cmd_getId As OleDbCommand = New OleDbCommand(sql_getId, conn)
                reader = cmd_getId.ExecuteReader
                reader.Read()
                ' The reader is closed before cmd_join runs on the same connection.
                Dim tagId As Object = reader.GetValue(0)
                reader.Close()

                'insert into joinTable
                Dim cmd_join As OleDbCommand = New OleDbCommand(sql, conn)
                cmd_join.CommandType = CommandType.Text
                cmd_join.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
                cmd_join.Parameters.AddWithValue("@f2", tagId)
                ' Reuses the join-table insert from the checked-tags loop, now with the newly
                ' fetched ID.
                cmd_join.ExecuteNonQuery()

            End If
        Next
        conn.Close()

    End Sub

    ''' <summary>
    ''' Deleting first and then inserting keeps at most one ratings row per author and question,
    ''' even if the button is posted again.
    ''' </summary>
    Protected Sub btn_rating_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_rating.Click
        Dim conn_addRate As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        conn_addRate.Open()

        'first delete possible previous ratings by the same author for this question
        Dim sql As String = "DELETE FROM ratings WHERE questionID=@f1 AND author=@f3"
        ' The placeholder names do not matter for binding. The first value added fills questionID
        ' and the second fills author, matching their order in the WHERE clause.
        Dim cmd_toDelete As OleDbCommand = New OleDbCommand(sql, conn_addRate)
        cmd_toDelete.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
        cmd_toDelete.Parameters.AddWithValue("@f3", User.Identity.Name)
        cmd_toDelete.ExecuteNonQuery()

        Dim sql_rate As String = "INSERT INTO ratings (questionID, ratingValue, author) VALUES (@f1, @f2, @f3)"
        Dim cmd_rate As OleDbCommand = New OleDbCommand(sql_rate, conn_addRate)
        cmd_rate.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
        ' CurrentRating holds the value the user chose in the rating control, restored from the
        ' postback.
        cmd_rate.Parameters.AddWithValue("@f2", Rating1.CurrentRating)
        cmd_rate.Parameters.AddWithValue("@f3", User.Identity.Name)
        cmd_rate.ExecuteNonQuery()
        conn_addRate.Close()

        ' Only Label1 is changed here. Page_Load's ratings check hides the rating controls on a
        ' later first load.
        Label1.Text = "Thank you for adding your rating"
        Label1.Visible = True

    End Sub

    ''' <summary>
    ''' Adds one likes row, then switches to the liked state without reloading. This matches what
    ''' Page_Load shows once a like exists.
    ''' </summary>
    Protected Sub btn_like_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_like.Click

        Dim conn_addLike As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        conn_addLike.Open()

        Dim sql_like As String = "INSERT INTO likes (questionID, author) VALUES (@f1, @f2)"
        Dim cmd_like As OleDbCommand = New OleDbCommand(sql_like, conn_addLike)
        cmd_like.Parameters.AddWithValue("@f1", Request.Params.Item("questionID"))
        cmd_like.Parameters.AddWithValue("@f2", User.Identity.Name)
        cmd_like.ExecuteNonQuery()
        conn_addLike.Close()

        btn_like.Visible = False
        lbl_like.Visible = True


    End Sub
End Class
