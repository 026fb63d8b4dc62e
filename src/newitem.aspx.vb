Imports System.Data.OleDb
Imports System.Configuration
Imports System.Web.Security

Public Class NewItem
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shows Panel1 only to users in the "teacher" role and shows Label1 to everyone else,
    ''' re-checked on every request, including postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Roles.IsUserInRole("teacher")) Then
            Panel1.Visible = True
            Label1.Visible = False
        Else
            Panel1.Visible = False
            Label1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the optional upload under a GUID file name, inserts one question row built from the
    ''' text boxes and the signed-in user's name, then leaves the page.
    ''' </summary>
    Protected Sub btn_new_question_Click(sender As Object, e As EventArgs) Handles btn_new_question.Click
        ' RangeValidator1 refuses the marks; the click still arrives, so nothing is saved then.
        If Not Page.IsValid Then Return

        Dim fic As Guid = New Guid
        ' A fresh GUID per click keeps uploads from overwriting each other, whatever name the
        ' browser sent.
        fic = Guid.NewGuid

        ' The extension is always .jpg, whatever type the uploaded file actually is.
        Dim nom As String = fic.ToString & ".jpg"

        If f_attachment.HasFile Then
            ' The file goes into the physical "pictures" folder resolved relative to this
            ' request's path.
            f_attachment.SaveAs(Request.MapPath("pictures") + "/" + nom)
        End If

        Dim cnx As OleDbConnection
        cnx = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)

        ' OleDb binds parameters by position, not name, so the AddWithValue calls below must
        ' follow this column order exactly.
        Dim requete As String = "Insert into question(questionText, pointValue, answer, attachment, examBoardID, examTypeID, SubjectID, author) Values (@f1,@f2,@f3,@f4,@f5,@f6,@f7,@f8)"
        Dim mCmd As OleDbCommand
        mCmd = New OleDbCommand(requete, cnx)
        mCmd.CommandType = CommandType.Text

        mCmd.Parameters.AddWithValue("@f1", tb_questionText.Text)
        mCmd.Parameters.AddWithValue("@f2", tb_pointValue.Text)
        mCmd.Parameters.AddWithValue("@f3", tb_answer.Text)
        ' The stored value is the relative path "pictures/<guid>.jpg", or empty when nothing was
        ' uploaded.
        mCmd.Parameters.AddWithValue("@f4", If(f_attachment.HasFile, "pictures/" & nom, ""))
        mCmd.Parameters.AddWithValue("@f5", tb_examBoard.Text)
        mCmd.Parameters.AddWithValue("@f6", tb_examType.Text)
        mCmd.Parameters.AddWithValue("@f7", tb_subject.Text)
        mCmd.Parameters.AddWithValue("@f8", User.Identity.Name)
        cnx.Open()
        mCmd.ExecuteNonQuery()
        cnx.Close()


        ' Redirecting after the insert means a browser refresh reloads Confirmation.aspx instead
        ' of posting the question again.
        Response.Redirect("Confirmation.aspx")
    End Sub




End Class
