''' <summary>
''' Sends visitors without an author parameter to their own list. Users without the superuser role
''' who request another author are redirected to their own. For them, the grid's seventh column
''' shows only on their own list. Superusers can view any author.
''' </summary>
Public Class myQuestions
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Request.Params("author") = "") Then
            Response.Redirect("myQuestions.aspx?author=" & Server.UrlEncode(User.Identity.Name))
        End If
        If (Not User.IsInRole("superuser")) Then
            If (Request.Params("author") <> User.Identity.Name) Then
                Response.Redirect("myQuestions.aspx?author=" & Server.UrlEncode(User.Identity.Name))
            End If
            If (Request.Params("author") = User.Identity.Name) Then
                GridView1.Columns(6).Visible = True
            Else
                GridView1.Columns(6).Visible = False
            End If
        End If

    End Sub

End Class
