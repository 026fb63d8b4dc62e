' Code-behind for a page that lists exam questions in a paged grid, optionally filtered by a tag
' from the request, and lets teachers and superusers export them as an Excel-readable HTML table.
' Ticked row checkboxes survive paging through one ArrayList in ViewState: Page_Load calls
' PopulateCheckBoxArray on every postback to record the page being left, and OnPaging calls
' ResetCheckBoxes after rebinding to tick the new page's rows. btnExportExcel_Click reads the same
' list to export only the ticked rows, while btnExportAll_Click exports every row.
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.IO
Public Class List
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' In VB a String compared to Nothing with = is treated as an empty string, so both halves
        ' of this test match a missing or empty tagBody.
        If Request.Params("tagBody") = Nothing Or Request.Params("tagBody") = "" Then
            SqlDataSource1.SelectCommand = "SELECT * FROM question"
        Else

            ' The positional ? placeholder keeps the request value out of the SQL text; DISTINCT
            ' collapses identical rows from the view.
            SqlDataSource1.SelectCommand = "SELECT DISTINCT * FROM [questionTagView] WHERE ([tagBody] = ?)"

        End If

        If User.IsInRole("superuser") Then
            ph_SuperUsers.Visible = True
        Else
            ph_SuperUsers.Visible = False
        End If

        ' NoCache stops the browser from showing stale checkbox states when the user navigates
        ' back.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' Runs before any rebinding, so it reads the checkbox values posted for the page the user
        ' is leaving.
        If IsPostBack Then
            PopulateCheckBoxArray()
        End If
        BindGrid()

        ' Column 5 is shown to teachers and superusers only.
        If Roles.IsUserInRole("teacher") Then
            Me.GridView1.Columns(5).Visible = True
        ElseIf Roles.IsUserInRole("superuser") Then
            Me.GridView1.Columns(5).Visible = True
        Else
            Me.GridView1.Columns(5).Visible = False
        End If

        If Roles.IsUserInRole("teacher") Then
            Me.btnExportExcel.Visible = True
            Me.btnExportAll.Visible = True

        ElseIf Roles.IsUserInRole("superuser") Then
            Me.btnExportExcel.Visible = True
            Me.btnExportAll.Visible = True
        Else
            Me.btnExportExcel.Visible = False
            Me.btnExportAll.Visible = False
        End If

    End Sub


    Protected Sub GridView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Records ticked rows as 1-based positions across all pages, and a "chkAll-N" string when page
    ''' N's header box is ticked; strings and integers share one list, and IndexOf never matches an
    ''' Integer to a String. Unticking a header box that was recorded sets flag, which stops any row
    ''' on that page from being added and removes each unticked row.
    ''' </summary>
    Private Sub PopulateCheckBoxArray()

        Dim checkArray As ArrayList

        If Not ViewState("CheckBoxArray") Is Nothing Then
            checkArray = CType(ViewState("CheckBoxArray"), ArrayList)
        Else
            checkArray = New ArrayList()
        End If

        Dim chkAll As CheckBox
        Dim chkBoxID As String
        Dim index As Integer
        Dim startIndex As Integer
        Dim flag As Boolean = False


        ' HeaderRow is only non-null once the grid has rows, so an empty grid fails here.
        chkAll = DirectCast(GridView1.HeaderRow.Cells(0).FindControl("chkAll"), CheckBox)
        chkBoxID = "chkAll-" & CStr(GridView1.PageIndex)

        If chkAll.Checked Then
            If checkArray.IndexOf(chkBoxID) = -1 Then
                checkArray.Add(chkBoxID)
            End If
        Else
            If checkArray.IndexOf(chkBoxID) <> -1 Then
                checkArray.Remove(chkBoxID)
                flag = True
            End If
        End If

        Dim chkBoxItem As CheckBox
        For index = 0 To GridView1.Rows.Count - 1
            If GridView1.Rows(index).RowType = DataControlRowType.DataRow Then
                chkBoxItem = DirectCast(GridView1.Rows(index).Cells(0).FindControl("CheckBox1"), CheckBox)
                ' Converts the on-page index to a global 1-based position: with PageSize 10,
                ' PageIndex 2 and index 3 this gives 10*2+4 = 24.
                startIndex = (GridView1.PageSize * GridView1.PageIndex) + (index + 1)

                If chkBoxItem.Checked Then
                    If checkArray.IndexOf(startIndex) = -1 AndAlso flag = False Then
                        checkArray.Add(startIndex)
                    End If
                Else
                    If checkArray.IndexOf(startIndex) <> -1 OrElse flag = True Then
                        checkArray.Remove(startIndex)
                    End If
                End If

            End If
        Next

        ' Writing the list back to ViewState carries it into the next postback, where
        ' ResetCheckBoxes and the export read it.
        ViewState("CheckBoxArray") = checkArray
    End Sub


    Private Sub BindGrid()
        Dim sql As String = "SELECT * FROM question"
        Dim conn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("ExamQuestionsConnectionString").ConnectionString)
        Dim cmd As OleDbCommand = New OleDbCommand(sql, conn)
        cmd.CommandType = CommandType.Text
        conn.Open()
        Dim dReader As OleDbDataReader = cmd.ExecuteReader()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Ticks every row on the current page when that page's "chkAll-N" entry is present; otherwise
    ''' ticks only rows whose global position, computed as in PopulateCheckBoxArray, is in the list.
    ''' Nothing is ever unticked here, so it depends on a fresh DataBind beforehand.
    ''' </summary>
    Private Sub ResetCheckBoxes()

        If Not ViewState("CheckBoxArray") Is Nothing Then

            Dim myCheckArr As ArrayList

            myCheckArr = CType(ViewState("CheckBoxArray"), ArrayList)

            Dim chkAll As CheckBox
            Dim chkBoxID As String
            chkBoxID = "chkAll-" & CStr(GridView1.PageIndex)
            Dim startIndex As Integer

            If Not myCheckArr.IndexOf(chkBoxID) = -1 Then
                chkAll = DirectCast(GridView1.HeaderRow.Cells(0).FindControl("chkAll"), CheckBox)
                chkAll.Checked = True
            End If

            Dim cb1 As CheckBox
            Dim index As Integer

            For index = 0 To GridView1.Rows.Count - 1

                If GridView1.Rows(index).RowType = DataControlRowType.DataRow Then
                    If Not myCheckArr.IndexOf(chkBoxID) = -1 Then
                        cb1 = DirectCast(GridView1.Rows(index).Cells(0).FindControl("CheckBox1"), CheckBox)
                        cb1.Checked = True
                    Else
                        startIndex = (GridView1.PageSize * GridView1.PageIndex) + (index + 1)
                        If Not myCheckArr.IndexOf(startIndex) = -1 Then
                            cb1 = DirectCast(GridView1.Rows(index).Cells(0).FindControl("CheckBox1"), CheckBox)
                            cb1.Checked = True
                        End If
                    End If
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Leaving this override empty lets RenderControl write the grid to a StringWriter outside the
    ''' page's server form without ASP.NET raising its runat=server check.
    ''' </summary>
    Public Overrides Sub VerifyRenderingInServerForm(ByVal control As Control)
    End Sub

    Protected Sub OnPaging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)

        GridView1.PageIndex = e.NewPageIndex

        ' Rebinding before ResetCheckBoxes makes the rows of the new page exist before their
        ' checkboxes are set.
        GridView1.DataBind()


        ResetCheckBoxes()

    End Sub


    ''' <summary>
    ''' Exports only the rows recorded in ViewState as ticked; if nothing was ever recorded, every
    ''' row keeps its default visibility and all rows are written.
    ''' </summary>
    Protected Sub btnExportExcel_Click(sender As Object, e As EventArgs)
        Response.Clear()
        Response.Buffer = True
        Response.AddHeader("content-disposition", "attachment;filename=GridViewExport.xls")
        Response.Charset = ""
        Response.ContentType = "application/vnd.ms-excel"
        Dim sw As StringWriter = New StringWriter()
        Dim hw As HtmlTextWriter = New HtmlTextWriter(sw)

        'To Export all pages
        GridView1.AllowPaging = False
        ' With paging off, Rows holds every record, so rowIndex + 1 lines up with the global
        ' positions stored by PopulateCheckBoxArray: stored 24 matches rowIndex 23.
        GridView1.DataBind()
        ' Change the Header Row back to white color
        GridView1.HeaderRow.Style.Add("background-color", "#FFFFFF")
        ' Cell 0 holds the checkboxes and is hidden in the header and in every exported row; cells
        ' 1 to 6 assume at least seven columns.
        GridView1.HeaderRow.Cells(0).Visible = False
        ' Applying stlye to gridview header cells
        GridView1.HeaderRow.Cells(1).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(2).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(3).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(4).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(5).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(6).Style.Add("background-color", "#ADD8E6")

        Dim checkArr As ArrayList
        Dim chkAllID As String
        Dim rowIndex, indexerStart As Integer
        If Not ViewState("CheckBoxArray") Is Nothing Then
            checkArr = CType(ViewState("CheckBoxArray"), ArrayList)
            chkAllID = "chkAll-" & CStr(GridView1.PageIndex)
            indexerStart = 0
            For rowIndex = 0 To GridView1.Rows.Count - 1
                Dim gvRow As GridViewRow = GridView1.Rows(rowIndex)
                ' Each row starts hidden and is shown again only when its position is in the list.
                gvRow.Visible = False
                If gvRow.RowType = DataControlRowType.DataRow Then
                    If checkArr.IndexOf(rowIndex + 1) <> -1 Then
                        gvRow.Visible = True
                        gvRow.BackColor = Drawing.Color.White
                        gvRow.Cells(0).Visible = False
                        gvRow.Attributes.Add("class", "textmode")
                        ' indexerStart counts exported rows only, so the grey banding alternates
                        ' over visible rows rather than skipping hidden ones.
                        If indexerStart Mod 2 <> 0 Then
                            gvRow.Cells(1).Style.Add("background-color", "#D3D3D3")
                            gvRow.Cells(2).Style.Add("background-color", "#D3D3D3")
                            gvRow.Cells(3).Style.Add("background-color", "#D3D3D3")
                            gvRow.Cells(4).Style.Add("background-color", "#D3D3D3")
                            gvRow.Cells(5).Style.Add("background-color", "#D3D3D3")
                            gvRow.Cells(6).Style.Add("background-color", "#D3D3D3")
                        End If
                        indexerStart = indexerStart + 1
                    End If
                End If
            Next
        End If

        ' Renders the whole grid into the StringWriter rather than the response, so the markup can
        ' be written after the style block.
        GridView1.RenderControl(hw)

        'style to format numbers to string
        Dim style As String = "<style> .textmode { mso-number-format:\@; } </style>"
        ' The textmode class on each row ties to this rule, which makes Excel keep cell values as
        ' text, so things like leading zeros stay.
        Response.Write(style)
        Response.Output.Write(sw.ToString())

        ' Ending the response stops the page from rendering its normal HTML after the exported
        ' table.
        Response.End()
    End Sub
    ''' <summary>
    ''' Same header styling and rendering as btnExportExcel_Click, but every bound row is exported
    ''' and the banding uses the raw row index, so rows 1, 3, 5 (0-based) are grey.
    ''' </summary>
    Protected Sub btnExportAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Clear()
        Response.Buffer = True
        Response.AddHeader("content-disposition", "attachment;filename=GridViewExport.xls")
        Response.Charset = ""
        Response.ContentType = "application/vnd.ms-excel"
        Dim sw As StringWriter = New StringWriter()
        Dim hw As HtmlTextWriter = New HtmlTextWriter(sw)

        'To Export all pages
        GridView1.AllowPaging = False

        ' Rebinding with paging off fills Rows with all records rather than the current page.
        GridView1.DataBind()
        ' Change the Header Row back to white color
        GridView1.HeaderRow.Style.Add("background-color", "#FFFFFF")
        GridView1.HeaderRow.Cells(0).Visible = False
        ' Applying stlye to gridview header cells
        GridView1.HeaderRow.Cells(1).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(2).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(3).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(4).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(5).Style.Add("background-color", "#ADD8E6")
        GridView1.HeaderRow.Cells(6).Style.Add("background-color", "#ADD8E6")

        For i As Integer = 0 To GridView1.Rows.Count - 1
            Dim gvRow As GridViewRow = GridView1.Rows(i)

            'While aspx page displaying ten but when export is must showing as white
            gvRow.BackColor = Drawing.Color.White
            gvRow.Cells(0).Visible = False
            'add class textmode for application of stlye in worksheet
            gvRow.Attributes.Add("class", "textmode")
            If i Mod 2 <> 0 Then
                gvRow.Cells(1).Style.Add("background-color", "#D3D3D3")
                gvRow.Cells(2).Style.Add("background-color", "#D3D3D3")
                gvRow.Cells(3).Style.Add("background-color", "#D3D3D3")
                gvRow.Cells(4).Style.Add("background-color", "#D3D3D3")
                gvRow.Cells(5).Style.Add("background-color", "#D3D3D3")
                gvRow.Cells(6).Style.Add("background-color", "#D3D3D3")

            End If
        Next

        GridView1.RenderControl(hw)

        ' style to format numbers to string
        Dim style As String = "<style> .textmode { mso-number-format:\@; } </style>"
        Response.Write(style)
        Response.Output.Write(sw.ToString())
        ' Flush sends the buffered workbook before End stops the rest of page processing.
        Response.Flush()
        Response.End()

    End Sub


End Class
