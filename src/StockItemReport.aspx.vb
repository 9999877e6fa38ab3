#Region "Imports"
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Reflection
Imports System.Web.UI.HtmlControls.HtmlInputCheckBox
Imports System.Web.UI.HtmlControls
#End Region


Partial Class Indent_StockItemReport
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Global Decleration"
    ''' <summary>
    ''' Shared helper for session checks, client scripts and error logging; the export handlers log
    ''' failures through it as well.
    ''' </summary>
    Private objGenFun As New GenFunction
    ''' <summary>
    ''' Holds the most recent stock result; GetData overwrites it and sets it to Nothing when the
    ''' query fails.
    ''' </summary>
    Dim _dt As New DataTable
    Private strFdate, strTdate As String
    Private Fdate, Tdate As DateTime
    ''' <summary>
    ''' Set on every request in Page_Load, before any event handler runs, and read in
    ''' RptrStoreRequestTable_ItemDataBound to decide whether the rate, MRP and purchase amount
    ''' cells stay visible.
    ''' </summary>
    Dim RightsCount As Boolean
#End Region

    ''' <summary>
    ''' Decimal places for quantities, taken from the hospital settings; a setting of 0 is treated
    ''' as unset and becomes 2.
    ''' </summary>
    Public QtyDecimal As Integer

#Region "Page Load"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The session is checked before anything reads Session values such as HoCode, UserCode or
        ' UserName below.
        objGenFun.CheckSession()
        Dim Bll As New Cylaza.Sysatro.CAS.Domain.IndentBLL
        QtyDecimal = Bll.GetHospitalSettings.HospitalDecimal
        If QtyDecimal = 0 Then
            QtyDecimal = 2
        End If
        ' Rights are loaded on postbacks as well as first loads, so the RightsCount flag and the
        ' hidden field always match the current user's rights when the results repeater binds
        ' later in the same request.
        Dim dtRights As DataTable = New Cylaza.Sysatro.CAS.Domain.MenuBLL().GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "IT", "S", "")
        ' The user has the show-rate right only if a menu row with this unique id exists; no
        ' matching row means rates are hidden.
        Dim drRights() As DataRow = dtRights.Select("CMENU_UNIQUEID='REP_SHOW_RATE'")
        If drRights.Length > 0 Then
            RightsCount = True
            hdnRights.Value = 1
            ' Elements with the hide class are shown or hidden on the client, and hdnRights
            ' carries the same 1 or 0 value to the page.
            objGenFun.RunScript(Me, "$('.hide').show();", True)
        Else
            hdnRights.Value = 0
            RightsCount = False
            objGenFun.RunScript(Me, "$('.hide').hide();", True)
        End If
        ' The item list starts empty only on the first request; on postbacks its rows are rebuilt
        ' from the hidden fields posted back by the user.
        If Not IsPostBack Then
            FillGrid()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Binds an empty table so the item list has no rows; the header and footer still come from the
    ''' templates, and RptCatgory_ItemCommand reads new items from that footer.
    ''' </summary>
    Public Sub FillGrid()
        Dim dtcategory As New DataTable
        RptCatgory.DataSource = dtcategory
        RptCatgory.DataBind()
    End Sub
#Region "btnView_Click"
    Protected Sub btnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            ' When All is ticked the individual item list is cleared, since GetData then sends
            ' "All" in place of item codes.
            If chkAll.Checked = True Then
                Dim dtcategory As New DataTable
                RptCatgory.DataSource = dtcategory
                RptCatgory.DataBind()
            End If
            ' If GetData fails it logs and returns Nothing, so the results repeater binds to
            ' nothing and shows no rows.
            _dt = GetData()


            RptrStoreRequestTable.DataSource = _dt
            RptrStoreRequestTable.DataBind()
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

#Region "GetData"
    ''' <summary>
    ''' Builds the item-code filter from the ticked rows, saves it to a per-session text file,
    ''' copies the session id and All flag into hidden fields, and runs the stock query with that
    ''' filter.
    ''' </summary>
    Function GetData() As DataTable
        Dim Itcode As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim chkselect As New HtmlInputCheckBox
        Itcode = New HtmlInputHidden
        Try
            Dim codes As String = ""
            Dim s As Integer = 0
            ' Ticked rows are joined with "','" and each embedded quote is doubled, so ticked
            ' codes A and B'C give A','B''C.
            For i As Integer = 0 To RptCatgory.Items.Count - 1
                chkselect = RptCatgory.Items(i).FindControl("chkapproved")
                ' s is incremented for every row, ticked or not, so once the loop ends it always
                ' equals Items.Count and the test below always passes.
                s = s + 1
                If (chkselect.Checked = True) Then
                    Itcode = RptCatgory.Items(i).FindControl("hdnItCode")

                    If codes <> "" Then
                        codes = codes + "','"
                    End If
                    codes += Itcode.Value.Replace("'", "''")
                End If
            Next
            Dim n As Integer
            ' n is 1 with codes replaced by "All" when the All box is ticked, otherwise 0 with the
            ' joined codes; an empty list with All unticked gives codes "" and n 0.
            If s = RptCatgory.Items.Count Then
                If (chkAll.Checked) Then
                    n = 1
                    codes = "All"
                Else
                    n = 0
                End If
            End If

            Dim SessionID As String = Session.SessionID
            ' The folder sits under the parent of the page's folder and is created on first use.
            Dim filePathData As String = Server.MapPath("..") + "\ReportFolder\"
            If Not Directory.Exists(filePathData) Then
                Directory.CreateDirectory(filePathData)
            End If
            ' The file name begins with the session id, so each session has its own file and a new
            ' request overwrites the previous one.
            filePathData = filePathData + Session.SessionID + "StockReport.txt"
            If File.Exists(filePathData) Then
                Kill(filePathData)
            End If
            Dim fs As StreamWriter = File.CreateText(filePathData)
            ' The file holds a single line, the same codes string that is passed to GetStockItem.
            fs.WriteLine(codes)
            fs.Close()
            ' These hidden fields carry the session id used in the file name and the All flag into
            ' the rendered page.
            Me.hdnCode.Value = SessionID
            Me.hdnAll.Value = CStr(n)
            _dt = New Cylaza.Sysatro.CAS.Domain.IndentBLL().GetStockItem(codes, n)

            Return _dt
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _dt = Nothing
            Return _dt
        End Try
    End Function
#End Region
#Region "imgbtn_excel_Click"
    ''' <summary>
    ''' Sends the current results to the browser as an .xls download: a hospital header, the outlet
    ''' name, the rendered results table, then a row with the printing user and the time.
    ''' </summary>
    Protected Sub imgbtn_excel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgbtn_excel.Click
        Dim ds As New DataTable
        Dim objGenFunction As GenFunction
        Dim ObjBillBll As New InsuranceBLL
        Dim sb As New StringBuilder
        Dim sw As New StringWriter(sb)
        Dim hw As New HtmlTextWriter(sw)
        objGenFunction = New GenFunction
        Try
            ' Only rows already bound on the results repeater are exported, so View must have been
            ' run first; otherwise a warning is shown and nothing is downloaded.
            If RptrStoreRequestTable.Items.Count = 0 Then
                objGenFunction.RunScript(Me, "ShowError('Warning','Select any item');$('#RptCatgory_ChkMarkall').focus();", True)
                Exit Sub
            End If
            ' The repeater is rendered into the StringBuilder first, and that HTML is written to
            ' the response after the header lines.
            RptrStoreRequestTable.RenderControl(hw)
            Response.AppendHeader("content-disposition", "attachment;filename=ItemStock.xls")
            ds = ObjBillBll.GetHospitalDetails()
            ' The hospital name, address and phone come from the first row only; if there are no
            ' rows, that header is left out.
            If ds.Rows.Count > 0 Then
                Response.Write("<center><span style='color:Purple'><b>" + ds.Rows(0)("hoc_name").ToString + "</b><br/>" + ds.Rows(0)("Address").ToString + "<br />" + ds.Rows(0)("hoc_phone").ToString + "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>Item Stock</b>  (Outlet : " & HttpContext.Current.Session("IndentOutletName") & " )<br /></span><br>")
            ' The response is buffered, so the content type and cache headers still take effect
            ' even though some body text was written above.
            Response.Charset = ""
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.ContentType = "application/vnd.ms-excel"
            Me.EnableViewState = False
            Response.Write(sw.ToString())

            ' These cells follow the rendered table in the output; the date uses the pattern
            ' shown, for example a three-letter month, day, year, weekday name and 24-hour time.
            Response.Write("<tr></tr>")
            Response.Write("<td style='text-align:right;'>" + "Printed User :</td>")
            Response.Write("<td style='text-align: Left;' colspan='2'>" & Session("UserName") & " </td>")
            Response.Write("<td style='text-align: left;'>" + "Date Time :</td>")
            Response.Write("<td colspan='3' style='text-align: Left;'>" + Format(Date.Now, "MMM d yyyy dddd HH:mm:ss") + "</td>")
            HttpContext.Current.ApplicationInstance.CompleteRequest()
            ' Response.End raises ThreadAbortException to stop the page; the empty catch below
            ' absorbs it, so only other errors are logged.
            Response.End()
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
#Region "btnWord_Click"
    ''' <summary>
    ''' Same export as imgbtn_excel_Click, but sent as a .doc with the Word content type and written
    ''' through Response.Output.
    ''' </summary>
    Protected Sub btnWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWord.Click
        Dim ds As New DataTable
        Dim objGenFunction As GenFunction
        Dim ObjBillBll As New InsuranceBLL
        Dim sb As New StringBuilder
        Dim sw As New StringWriter(sb)
        Dim hw As New HtmlTextWriter(sw)
        objGenFunction = New GenFunction
        Try
            ' Without bound results, a warning is shown instead of producing an empty document.
            If RptrStoreRequestTable.Items.Count = 0 Then
                objGenFunction.RunScript(Me, "ShowError('Warning','Select any item');$('#RptCatgory_ChkMarkall').focus();", True)
                Exit Sub
            End If
            RptrStoreRequestTable.RenderControl(hw)
            Response.AppendHeader("content-disposition", "attachment;filename=ItemStock.doc")
            ds = ObjBillBll.GetHospitalDetails()
            If ds.Rows.Count > 0 Then
                Response.Write("<center><span style='color:Purple'><b>" + ds.Rows(0)("hoc_name").ToString + "</b><br/>" + ds.Rows(0)("Address").ToString + "<br />" + ds.Rows(0)("hoc_phone").ToString + "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>Item Stock</b>  (Outlet : " & HttpContext.Current.Session("IndentOutletName") & " )<br /></span><br>")
            Response.Charset = ""
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.ContentType = "application/msword"
            Me.EnableViewState = False
            Response.Output.Write(sw.ToString())

            Response.Write("<tr></tr>")
            Response.Write("<td style='text-align:right;'>" + "Printed User :</td>")
            Response.Write("<td style='text-align: Left;' colspan='2'>" & Session("UserName") & " </td>")
            Response.Write("<td style='text-align: left;'>" + "Date Time :</td>")
            Response.Write("<td colspan='3' style='text-align: Left;'>" + Format(Date.Now, "MMM d yyyy dddd HH:mm:ss") + "</td>")
            HttpContext.Current.ApplicationInstance.CompleteRequest()
            ' The ThreadAbortException from Response.End is caught and ignored so it is not logged
            ' as a failure.
            Response.End()
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
#Region "RptCatgory_ItemCommand"
    ''' <summary>
    ''' Handles the item list's commands: AddRow appends the footer's chosen item and DeselectRow
    ''' records which rows were unticked, then the report is refreshed.
    ''' </summary>
    Protected Sub RptCatgory_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptCatgory.ItemCommand
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim genfun As New GenFunction
        Dim itcode As String = ""
        Dim dtcategory As DataTable
        Dim msgString As String = ""
        ' The rows of the item list are rebuilt into this table because the repeater keeps no data
        ' source between postbacks; only the hidden fields in each row survive.
        dt.Columns.Add("catcode")
        dt.Columns.Add("itc_alias")
        dt.Columns.Add("category")
        dt.Columns.Add("NoData")
        dt.Columns.Add("ItemSelect")
        Try

            Select Case e.CommandName
                Case "AddRow"
                    ' With All ticked, adding single items is refused; Exit Select still falls
                    ' through to the report refresh below.
                    If chkAll.Checked = True Then
                        genfun.RunScript(Me, "ShowError('Warning','Item Already Listed');", True)
                        Exit Select
                    End If
                    If chkAll.Checked = False Then
                        ' The footer is taken as the first child of the repeater's last control,
                        ' the place where the footer template is rendered.
                        Dim myFoot As Control = RptCatgory.Controls(RptCatgory.Controls.Count - 1).Controls(0)
                        ' An empty footer code means no item was picked; Exit Sub returns before
                        ' the report refresh.
                        If DirectCast(myFoot.FindControl("hdnFooterItCode"), HtmlInputHidden).Value.Trim() = "" Then
                            DirectCast(myFoot.FindControl("txtAlias"), HtmlInputText).Focus()
                            genfun.RunScript(Me, "ShowError('Warning','Select any Item ');", True)
                            Exit Sub
                        End If
                        myFoot = Nothing
                        If RptCatgory.Items.Count > 0 Then
                            For i As Integer = 0 To RptCatgory.Items.Count - 1
                                dr = dt.NewRow()
                                dr("catcode") = DirectCast(RptCatgory.Items(i).FindControl("hdnItCode"), HtmlInputHidden).Value
                                dr("itc_alias") = DirectCast(RptCatgory.Items(i).FindControl("hdnitc_alias"), HtmlInputHidden).Value
                                dr("category") = DirectCast(RptCatgory.Items(i).FindControl("hdncategory"), HtmlInputHidden).Value
                                itcode = DirectCast(RptCatgory.Items(i).FindControl("hdnItCode"), HtmlInputHidden).Value
                                dr("ItemSelect") = DirectCast(RptCatgory.Items(i).FindControl("hdnItemSelect"), HtmlInputHidden).Value
                                ' GetStockItem is called once for each existing row with n 0 and
                                ' one escaped code, to set the "No Stock Found" marker; the query
                                ' count grows with the list length.
                                dtcategory = New Cylaza.Sysatro.CAS.Domain.IndentBLL().GetStockItem(itcode.Replace("'", "''"), 0)
                                If (dtcategory.Rows.Count > 0) Then
                                    dr("NoData") = ""
                                Else
                                    dr("NoData") = "No Stock Found"
                                End If
                                dt.Rows.Add(dr)
                            Next
                        End If
                        myFoot = RptCatgory.Controls(RptCatgory.Controls.Count - 1).Controls(0)
                        dr = dt.NewRow()
                        dr("catcode") = DirectCast(myFoot.FindControl("hdnFooterItCode"), HtmlInputHidden).Value
                        dr("itc_alias") = DirectCast(myFoot.FindControl("hdnFooterItemAlias"), HtmlInputHidden).Value
                        dr("category") = DirectCast(myFoot.FindControl("hdnFooterItemDesc"), HtmlInputHidden).Value
                        dr("ItemSelect") = DirectCast(myFoot.FindControl("hdnFooterItemSelect"), HtmlInputHidden).Value
                        itcode = DirectCast(myFoot.FindControl("hdnFooterItCode"), HtmlInputHidden).Value
                        dtcategory = New Cylaza.Sysatro.CAS.Domain.IndentBLL().GetStockItem(itcode.Replace("'", "''"), 0)
                        If (dtcategory.Rows.Count > 0) Then
                            dr("NoData") = ""
                        Else
                            dr("NoData") = "No Stock Found"
                        End If
                        ' The duplicate check compares the footer code with every existing row
                        ' code; on a match the warning is shown and the list is not rebound, so it
                        ' stays as it was.
                        Dim rowCount As Boolean = False
                        For a As Integer = 0 To RptCatgory.Items.Count - 1
                            If DirectCast(RptCatgory.Items(a).FindControl("hdnItCode"), HtmlInputHidden).Value = DirectCast(myFoot.FindControl("hdnFooterItCode"), HtmlInputHidden).Value Then
                                rowCount = True
                            End If
                        Next
                        If rowCount = True Then

                            genfun.RunScript(Me, "ShowError('Warning','Item Already Added.');", False)
                            Exit Sub

                        End If
                        dt.Rows.Add(dr)
                        myFoot = Nothing
                        ' Existing rows keep their order and the new item is appended last.
                        RptCatgory.DataSource = dt
                        RptCatgory.DataBind()

                    End If
                Case "DeselectRow"
                    ' DeselectRow rebuilds the same rows, but sets ItemSelect to D for each
                    ' unticked row and "" for each ticked row.
                    dt.Clear()
                    If RptCatgory.Items.Count > 0 Then
                        For i As Integer = 0 To RptCatgory.Items.Count - 1
                            dr = dt.NewRow()
                            dr("catcode") = DirectCast(RptCatgory.Items(i).FindControl("hdnItCode"), HtmlInputHidden).Value
                            dr("itc_alias") = DirectCast(RptCatgory.Items(i).FindControl("hdnitc_alias"), HtmlInputHidden).Value
                            dr("category") = DirectCast(RptCatgory.Items(i).FindControl("hdncategory"), HtmlInputHidden).Value
                            dr("ItemSelect") = DirectCast(RptCatgory.Items(i).FindControl("hdnItemSelect"), HtmlInputHidden).Value
                            itcode = DirectCast(RptCatgory.Items(i).FindControl("hdnItCode"), HtmlInputHidden).Value
                            dtcategory = New Cylaza.Sysatro.CAS.Domain.IndentBLL().GetStockItem(itcode.Replace("'", "''"), 0)
                            If (dtcategory.Rows.Count > 0) Then
                                dr("NoData") = ""
                            Else
                                dr("NoData") = "No Stock Found"
                            End If
                            dt.Rows.Add(dr)
                            ' The row was already added to the table, but dr refers to that same
                            ' row, so editing it here changes the row inside dt.
                            If DirectCast(RptCatgory.Items(i).FindControl("chkapproved"), HtmlInputCheckBox).Checked = False Then
                                dr("ItemSelect") = "D"
                            Else : dr("ItemSelect") = ""
                            End If

                        Next
                    End If
                    dt.AcceptChanges()
                    RptCatgory.DataSource = dt
                    ' During this bind RptCatgory_ItemDataBound unticks rows marked D, so the tick
                    ' state carries across the rebind.
                    RptCatgory.DataBind()
            End Select

            ' After any command that does not exit early, the results are rebuilt from the updated
            ' list; the event args are passed through, and btnView_Click does not use them.
            btnView_Click(Server, e)
        Catch ex As Exception
            genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
#End Region
#Region "RptrStoreRequestTable_ItemDataBound"
    ''' <summary>
    ''' Runs for each header, item and footer of the results repeater; without the rate right it
    ''' hides the rate, MRP and purchase amount cells in the header and in every data row.
    ''' </summary>
    Protected Sub RptrStoreRequestTable_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrStoreRequestTable.ItemDataBound
        ' The client show or hide script is registered again for each bound item, with the same
        ' choice made in Page_Load.
        If (RightsCount) Then
            objGenFun.RunScript(Me, "$('.hide').show();", True)
        Else
            objGenFun.RunScript(Me, "$('.hide').hide();", True)
            If e.Item.ItemType = ListItemType.Item Then

                DirectCast(e.Item.FindControl("tdhideRate"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("tdhideMRP"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("tdhidePurAmt"), HtmlTableCell).Visible = False



            End If
            If e.Item.ItemType = ListItemType.AlternatingItem Then

                DirectCast(e.Item.FindControl("tdhideRate"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("tdhideMRP"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("tdhidePurAmt"), HtmlTableCell).Visible = False

            End If
            If e.Item.ItemType = ListItemType.Header Then

                DirectCast(e.Item.FindControl("thhideRate"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("thhideMRP"), HtmlTableCell).Visible = False
                DirectCast(e.Item.FindControl("thhidePurAmt"), HtmlTableCell).Visible = False

            End If

        End If
        ' When the footer binds, Items already holds every data row, so a count below 1 means the
        ' query returned no rows and the empty-data label is shown.
        If RptrStoreRequestTable.Items.Count < 1 Then
            If e.Item.ItemType = ListItemType.Footer Then

                Dim lblEmptyData As Label = DirectCast(e.Item.FindControl("lblEmptyData"), Label)
                lblEmptyData.Visible = True


            End If
        End If
    End Sub
#End Region
#Region "btnPrint1_Click"
    ''' <summary>
    ''' Rewrites the per-session code file and hidden fields through GetData without rebinding the
    ''' results, then clicks the client print button.
    ''' </summary>
    Protected Sub btnPrint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint1.Click
        Dim genfun As New GenFunction
        GetData()
        genfun.RunScript(Me, " $('#imgbtn_print').click();", False)

    End Sub
#End Region
#Region "Button1_Click"
    ''' <summary>
    ''' Clears the results repeater; the item list and the per-session file are left unchanged.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        RptrStoreRequestTable.DataSource = Nothing
        RptrStoreRequestTable.DataBind()

    End Sub
#End Region
#Region "RptCatgory_ItemDataBound"
    ''' <summary>
    ''' Resets the header's mark-all box on each bind, and unticks a row's checkbox when its
    ''' ItemSelect is D or a single space.
    ''' </summary>
    Protected Sub RptCatgory_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptCatgory.ItemDataBound
        If e.Item.ItemType = ListItemType.Header Then

            DirectCast(e.Item.FindControl("ChkMarkall"), HtmlInputCheckBox).Checked = False
        End If
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) Then
            ' An empty ItemSelect does not match either value, so such rows keep the checkbox
            ' state from the template.
            If DirectCast(e.Item.FindControl("hdnItemSelect"), HtmlInputHidden).Value = "D" Or DirectCast(e.Item.FindControl("hdnItemSelect"), HtmlInputHidden).Value = " " Then

                DirectCast(e.Item.FindControl("chkapproved"), HtmlInputCheckBox).Checked = False
            End If
        End If

    End Sub
#End Region
End Class
