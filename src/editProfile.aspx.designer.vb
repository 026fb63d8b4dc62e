Option Strict On
Option Explicit On


Partial Public Class editProfile

    '''<summary>
    '''tb_firstname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_firstname As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_lastname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_lastname As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_mail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_mail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_country control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_country As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_school control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_school As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_website control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_website As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''fu_picture control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fu_picture As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btn_saveProfile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_saveProfile As Global.System.Web.UI.WebControls.Button
End Class
