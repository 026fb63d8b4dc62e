''' <summary>
''' Ties the profile page to the signed-in user: an empty, missing or different author value
''' redirects to profile.aspx carrying the user's own URL-encoded name.
''' </summary>
Public Class profile
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Request.Params("author") = "" Then

            Response.Redirect("profile.aspx?author=" & Server.UrlEncode(User.Identity.Name))

        End If

        If Request.Params("author") <> User.Identity.Name Then

            Response.Redirect("profile.aspx?author=" & Server.UrlEncode(User.Identity.Name))

        End If

    End Sub

End Class
