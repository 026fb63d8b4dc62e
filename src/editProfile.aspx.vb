' Loads the signed-in user's profile into text boxes on the first request and writes the edited
' values back when the save button is clicked. Both handlers reach the same profile table through
' the same connection string and key the row by the login name. On save, an uploaded picture is
' first stored on disk under a fresh GUID file name, and its relative path goes into the update.
' The user is then redirected to the profile page.
Imports System.Data.OleDb
Imports System.Configuration

Partial Class editProfile
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Filling the boxes only on the first request matters: on postback, refilling them would
        ' overwrite the user's edits before the save handler reads them.
        If (Not IsPostBack) Then
            Dim SqlConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
            Dim sqlQuery As String = "SELECT * FROM profile WHERE author=@f1"
            Dim SqlCommand As New OleDbCommand(sqlQuery, SqlConnection)
            SqlCommand.CommandType = CommandType.Text
            SqlCommand.Parameters.AddWithValue("@f1", User.Identity.Name)

            Dim sdr As OleDbDataReader
            SqlConnection.Open()
            sdr = SqlCommand.ExecuteReader()
            ' If the user has no profile row, the boxes stay empty, and only the first matching
            ' row is read.
            If (sdr.HasRows) Then
                sdr.Read()
                ' Null columns are skipped, so the box keeps its markup default instead of
                ' receiving DBNull.
                If (Not IsDBNull(sdr.Item("firstName"))) Then
                    tb_firstname.Text = sdr.Item("firstName")
                End If
                If (Not IsDBNull(sdr.Item("lastName"))) Then
                    tb_lastname.Text = sdr.Item("lastName")
                End If
                If (Not IsDBNull(sdr.Item("email"))) Then
                    tb_mail.Text = sdr.Item("email")
                End If
                If (Not IsDBNull(sdr.Item("country"))) Then
                    tb_country.Text = sdr.Item("country")
                End If
                If (Not IsDBNull(sdr.Item("school"))) Then
                    tb_school.Text = sdr.Item("school")
                End If
                If (Not IsDBNull(sdr.Item("websiteURL"))) Then
                    tb_website.Text = sdr.Item("websiteURL")
                End If
            End If
            SqlConnection.Close()
        End If
    End Sub
    Protected Sub btn_saveProfile_Click(sender As Object, e As EventArgs) Handles btn_saveProfile.Click
        Dim imageLocation As String
        If (fu_picture.HasFile) Then
            Dim pictureGuid As New Guid
            pictureGuid = Guid.NewGuid()
            imageLocation = pictureGuid.ToString() & ".jpg"
            If (fu_picture.HasFile) Then
                ' The file lands in the physical folder mapped from "pictures", while the database
                ' stores the relative path "pictures/<guid>.jpg".
                fu_picture.SaveAs(Request.MapPath("pictures") & "/" & imageLocation)
            End If
        End If

        Dim SqlConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        Dim sqlQuery As String
        ' Without a new upload, userPhoto is left out of the statement so the existing photo path
        ' is kept.
        If (fu_picture.HasFile) Then
            sqlQuery = "UPDATE profile SET firstName=@f1, lastName=@f2, country=@f3, school=@f4, websiteURL=@f5, userPhoto=@f6, email=@f7 WHERE author=@f8"
        Else
            sqlQuery = "UPDATE profile SET firstName=@f1, lastName=@f2, country=@f3, school=@f4, websiteURL=@f5, email=@f7 WHERE author=@f8"
        End If

        Dim SqlCommand As New OleDbCommand(sqlQuery, SqlConnection)
        SqlCommand.CommandType = CommandType.Text
        ' OleDb binds parameters by position, not by name, so they must be added in placeholder
        ' order. When @f6 is skipped, @f7 and @f8 still line up as the sixth and seventh values.
        SqlCommand.Parameters.AddWithValue("@f1", tb_firstname.Text)
        SqlCommand.Parameters.AddWithValue("@f2", tb_lastname.Text)
        SqlCommand.Parameters.AddWithValue("@f3", tb_country.Text)
        SqlCommand.Parameters.AddWithValue("@f4", tb_school.Text)
        SqlCommand.Parameters.AddWithValue("@f5", tb_website.Text)
        If (fu_picture.HasFile) Then
            SqlCommand.Parameters.AddWithValue("@f6", "pictures/" & imageLocation)
        End If
        SqlCommand.Parameters.AddWithValue("@f7", tb_mail.Text)
        SqlCommand.Parameters.AddWithValue("@f8", User.Identity.Name)
        SqlConnection.Open()
        ' Finally releases the command and connection even when the update throws.
        Try
            SqlCommand.ExecuteNonQuery()
        Finally
            SqlCommand.Dispose()
            SqlConnection.Close()
            SqlConnection.Dispose()
        End Try
        ' URL-encoding keeps names containing spaces or & intact in the query string.
        Response.Redirect("profile.aspx?author=" & Server.UrlEncode(User.Identity.Name))
    End Sub
End Class
