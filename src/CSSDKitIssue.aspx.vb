Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Class CSSD_CSSDKitIssue
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared helper for most handlers: it queues client scripts, converts dates in dd/MM/yyyy form
    ''' and writes the log; SearchIssuedKit and BtnSearch_ServerClick create their own instance
    ''' instead.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' SaveKitIssue uses this one instance to generate the issue number, to read the batch stock of
    ''' the source outlet for each kit and to make the final save.
    ''' </summary>
    Dim DepIssueBll As New Cylaza.Mediware.CAS.Domain.DepartmentIssueBLL


    ''' <summary>
    ''' On every load the page needs an outlet code in session. Without one, it shows a warning,
    ''' closes the parent dialog and returns before the date pickers are set up. With one, it fills
    ''' the source outlet name and code and resets the entry date.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The empty grid is bound only on the first request. On postbacks the repeater rebuilds
        ' its items from view state, and rebinding here would wipe the rows that ItemCommand has
        ' built up.
        If Not IsPostBack Then
            LoadRepeater()

        Else
            ' Postbacks run the client date picker initialiser again. The first request relies
            ' only on the picker calls at the end of this method.
            _genFun.RunScript(Me, "InitializeDatePicker();", False)
        End If
        If Not IsNothing(Session("OutletCode")) Then
            Try
                Dim iss As New Cylaza.Mediware.CAS.Domain.DialysisBLL

                ' Looks up the session outlet with the "C" flag. Only row 0 of the result is used,
                ' for its OUC_DESC display name.
                Dim dtcssd As DataTable = iss.GetOutlets(Session("OutletCode"), "C")


                Dim ouname As String = ""
                ' Row 0 is read only when the session code is non-empty. A non-empty code that
                ' returns no rows raises, and the Catch below logs it before these fields are
                ' filled.
                If Session("OutletCode").ToString.Length > 0 Then
                    ouname = dtcssd.Rows(0)("OUC_DESC").ToString.Trim

                End If
                ' The hidden code, not the display name, feeds GenerateIssueNo and the stock
                ' lookups in SaveKitIssue.
                txtfromoutlet.Value = ouname
                hidFrmOutCode.Value = Session("OutletCode").ToString.Trim
                ' This runs on every load, and Page_Load runs before click handlers. So
                ' SaveKitIssue always parses today's date from this field.
                txtentdate.Value = _genFun.GetDateString(Now.Date, "dd/MM/yyyy")

            Catch ex As Exception
                _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try

        Else
            ' No outlet in session: the warning is queued, then the hosting dialog in the parent
            ' window is closed.
            _genFun.RunScript(Me, "ShowError('Warning','Please select an Outlet');", False)
            _genFun.RunScript(Me, "window.parent.$('#CallingPageDiv').dialog('close');", False)
            Exit Sub
        End If
        _genFun.RunScript(Me, "FromDatePicker();ToDatePicker();", True)


    End Sub

    ''' <summary>
    ''' Binds a zero-row table so the repeater still renders its footer, which holds the entry
    ''' inputs that ItemCommand and ValidatePage reach. The column list must stay in step with
    ''' dtMain in ItemCommand, because both tables are bound to the same repeater.
    ''' </summary>
    Private Sub LoadRepeater()
        Dim dt As New DataTable
        dt.Columns.Add("KitCode")
        dt.Columns.Add("KitName")
        dt.Columns.Add("Qty")
        dt.Columns.Add("Batch")
        dt.Columns.Add("ItemSlno")
        dt.Columns.Add("ExpDate")
        dt.Columns.Add("BQty")
        dt.Columns.Add("DocDt")
        dt.Columns.Add("DocType")
        dt.Columns.Add("DocNo")
        dt.Columns.Add("Saved")
        dt.Columns.Add("Removed")
        dt.Columns.Add("Edited")
        dt.Columns.Add("ItcSlno")
        RptKitDetails.DataSource = dt
        RptKitDetails.DataBind()

    End Sub

    ''' <summary>
    ''' No server-side copy of the grid is kept between requests. Each command rebuilds it from the
    ''' hidden inputs in the repeater items and then changes it. AddRow adds or updates a row,
    ''' EditRow loads a row into the footer, DeleteRow drops or flags a row, and ClearItem blanks
    ''' the footer.
    ''' </summary>
    Protected Sub RptKitDetails_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptKitDetails.ItemCommand
        Dim dtMain As New DataTable
        dtMain.Columns.Add("KitCode")
        dtMain.Columns.Add("KitName")
        dtMain.Columns.Add("Qty")
        dtMain.Columns.Add("Batch")
        dtMain.Columns.Add("ItemSlno")
        dtMain.Columns.Add("ExpDate")
        dtMain.Columns.Add("BQty")
        dtMain.Columns.Add("DocDt")
        dtMain.Columns.Add("DocType")
        dtMain.Columns.Add("DocNo")
        dtMain.Columns.Add("Saved")
        dtMain.Columns.Add("Removed")
        dtMain.Columns.Add("Edited")
        dtMain.Columns.Add("ItcSlno")
        Dim drdel As DataRow
        Dim MaxIndex As Integer = 0
        Select Case e.CommandName
            Case "AddRow"
                Dim FootCtrl As Control
                ' The footer is taken as the first child of the repeater's last control; every
                ' footer lookup in this class uses this same path.
                FootCtrl = RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0)
                ' Checks run in order: kit code, then quantity, then the batch expiry hidden
                ' field. The first blank one shows its warning, focuses its input and stops, so
                ' nothing is rebuilt.
                If (CType(FootCtrl.FindControl("hidFootKitCode"), HtmlInputHidden).Value = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Kit Name cannot be blank');", False)
                    CType(FootCtrl.FindControl("TxtKitName"), HtmlInputText).Focus()
                    Exit Sub
                ElseIf (CType(FootCtrl.FindControl("TxtQty"), HtmlInputText).Value = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Quantity cannot be blank');", False)
                    CType(FootCtrl.FindControl("TxtQty"), HtmlInputText).Focus()
                    Exit Sub
                ElseIf (CType(FootCtrl.FindControl("hidBExpDate"), HtmlInputHidden).Value = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Batch Name cannot be blank');", False)
                    CType(FootCtrl.FindControl("TxtBatchList"), HtmlInputText).Focus()
                    Exit Sub
                End If
                FootCtrl = Nothing
                With RptKitDetails
                    dtMain.Clear()
                    ' Every item is copied, including rows hidden as Removed, so their flags
                    ' survive the rebind.
                    For i = 0 To RptKitDetails.Items.Count - 1
                        drdel = dtMain.NewRow
                        drdel("KitCode") = CType(.Items(i).FindControl("hidKitCode"), HtmlInputHidden).Value
                        drdel("KitName") = CType(.Items(i).FindControl("hidKitName"), HtmlInputHidden).Value
                        drdel("Qty") = CType(.Items(i).FindControl("hidQty"), HtmlInputHidden).Value
                        drdel("Batch") = CType(.Items(i).FindControl("hidBatchCode"), HtmlInputHidden).Value
                        drdel("ItemSlno") = CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                        drdel("ExpDate") = CType(.Items(i).FindControl("hidExpDate"), HtmlInputHidden).Value
                        drdel("BQty") = CType(.Items(i).FindControl("hidBQty"), HtmlInputHidden).Value
                        drdel("DocDt") = CType(.Items(i).FindControl("hidDocDt"), HtmlInputHidden).Value
                        drdel("DocType") = CType(.Items(i).FindControl("hidDocType"), HtmlInputHidden).Value
                        drdel("DocNo") = CType(.Items(i).FindControl("hidDocNo"), HtmlInputHidden).Value
                        drdel("Saved") = CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                        drdel("Removed") = CType(.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                        drdel("Edited") = CType(.Items(i).FindControl("hidEdited"), HtmlInputHidden).Value
                        drdel("ItcSlno") = CType(.Items(i).FindControl("hidItcSlno"), HtmlInputHidden).Value
                        ' MaxIndex ends as the ItemSlno of the last item, not the largest one.
                        ' With rows 1, 2, 3 a new row gets 4. After an unsaved row 3 is deleted,
                        ' rows 1 and 2 remain and the next new row reuses 3.
                        MaxIndex = CInt(drdel("ItemSlno"))
                        dtMain.Rows.Add(drdel)
                    Next
                End With
                Dim FootCtrl1 As Control
                FootCtrl1 = RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0)
                ' Edit path: hdnMode is "E" and the footer's hidden serial number matches a row,
                ' so that row is updated in place and flagged Edited. hdnMode is cleared so the
                ' next AddRow adds a new row.
                If Not dtMain.Select("ItemSlno='" & (CType(FootCtrl1.FindControl("hidFootItemSlno"), HtmlInputHidden).Value) & "'").Count = 0 And hdnMode.Value = "E" Then
                    hdnMode.Value = ""
                    drdel = dtMain.Select("ItemSlno='" & (CType(FootCtrl1.FindControl("hidFootItemSlno"), HtmlInputHidden).Value) & "'").FirstOrDefault
                    drdel("Edited") = 1
                Else
                    ' New-row path: a row is refused when the same kit code and batch text already
                    ' exist. For example, kit K1 with batch B1 listed twice gives "Kit Already
                    ' added".
                    If dtMain.Select("KitCode='" & (CType(FootCtrl1.FindControl("hidFootKitCode"), HtmlInputHidden).Value) & "'" & " AND Batch='" & (CType(FootCtrl1.FindControl("TxtBatchList"), HtmlInputText).Value) & "'").Count = 0 Then
                        drdel = dtMain.NewRow
                        drdel("Saved") = 0
                        drdel("Removed") = 0
                        drdel("Edited") = 0
                        ' New rows start with Saved, Removed and Edited at 0 and take the next
                        ' serial number.
                        drdel("ItemSlno") = MaxIndex + 1
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','Kit Already added');", False)
                        CType(FootCtrl1.FindControl("TxtKitName"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                End If
                ' These assignments serve both paths. On the edit path drdel is already in dtMain,
                ' so they change the existing row directly.
                drdel("KitName") = CType(FootCtrl1.FindControl("TxtKitName"), HtmlInputText).Value
                drdel("KitCode") = CType(FootCtrl1.FindControl("hidFootKitCode"), HtmlInputHidden).Value
                drdel("Qty") = CType(FootCtrl1.FindControl("TxtQty"), HtmlInputText).Value
                drdel("Batch") = CType(FootCtrl1.FindControl("TxtBatchList"), HtmlInputText).Value

                drdel("ExpDate") = CType(FootCtrl1.FindControl("hidBExpDate"), HtmlInputHidden).Value
                drdel("BQty") = CType(FootCtrl1.FindControl("hidBQty"), HtmlInputHidden).Value
                drdel("DocDt") = CType(FootCtrl1.FindControl("hidBDocDt"), HtmlInputHidden).Value
                drdel("DocType") = CType(FootCtrl1.FindControl("hidBDocType"), HtmlInputHidden).Value
                drdel("DocNo") = CType(FootCtrl1.FindControl("hidBDocNo"), HtmlInputHidden).Value
                drdel("ItcSlno") = CType(FootCtrl1.FindControl("hidBItcslno"), HtmlInputHidden).Value
                ' A new detached row is not seen by Select, so it passes this check and is added.
                ' An edited row is already in the table and now matches its own kit and batch, so
                ' it is not added again.
                If dtMain.Select("KitCode='" & (CType(FootCtrl1.FindControl("hidFootKitCode"), HtmlInputHidden).Value) & "'" & " AND Batch='" & (CType(FootCtrl1.FindControl("TxtBatchList"), HtmlInputText).Value) & "'").Count = 0 Then
                    dtMain.Rows.Add(drdel)
                End If
                FootCtrl1 = Nothing
                dtMain.AcceptChanges()
                RptKitDetails.DataSource = dtMain
                RptKitDetails.DataBind()
                ' DataBind recreates the footer, so focus is set on the kit name input of the new
                ' footer.
                RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0).FindControl("TxtKitName").Focus()
                ViewState("Added") = "Y"

            ' Only copies the chosen row's hidden values into the footer and sets hdnMode to "E".
            ' The grid is not rebound, and the row changes only when AddRow later matches
            ' hidFootItemSlno.
            Case "EditRow"
                hdnMode.Value = "E"
                With RptKitDetails
                    dtMain.Clear()
                    For i = 0 To RptKitDetails.Items.Count - 1
                        ' CommandArgument is matched against each item's hidSlno, so serial
                        ' numbers must be unique within the grid.
                        If (e.CommandArgument = CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value) Then
                            Dim FootCtrl As Control
                            FootCtrl = RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0)
                            CType(FootCtrl.FindControl("TxtKitName"), HtmlInputText).Value = CType(RptKitDetails.Items(i).FindControl("hidKitName"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidFootKitCode"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidKitCode"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("TxtQty"), HtmlInputText).Value = CType(RptKitDetails.Items(i).FindControl("hidQty"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("TxtBatchList"), HtmlInputText).Value = CType(RptKitDetails.Items(i).FindControl("hidBatchCode"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBExpDate"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidExpDate"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBQty"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidBQty"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBDocDt"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidDocDt"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBDocType"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidDocType"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBDocNo"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidDocNo"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidBItcslno"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidItcslno"), HtmlInputHidden).Value
                            CType(FootCtrl.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = CType(RptKitDetails.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                            FootCtrl = Nothing
                        End If
                    Next
                End With
            ' Keeps every row except the targeted one, unless that row is saved. A saved target
            ' stays with Removed set to 1, which hides it at bind time. Example: row 1 saved and
            ' row 2 unsaved; deleting 2 leaves only row 1, while deleting 1 keeps row 1 flagged
            ' and hidden.
            Case "DeleteRow"
                With RptKitDetails
                    dtMain.Clear()
                    For i = 0 To RptKitDetails.Items.Count - 1
                        If (e.CommandArgument <> CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value) Or (CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value = 1) Then

                            drdel = dtMain.NewRow
                            drdel("KitCode") = CType(.Items(i).FindControl("hidKitCode"), HtmlInputHidden).Value
                            drdel("KitName") = CType(.Items(i).FindControl("hidKitName"), HtmlInputHidden).Value
                            drdel("Qty") = CType(.Items(i).FindControl("hidQty"), HtmlInputHidden).Value
                            drdel("Batch") = CType(.Items(i).FindControl("hidBatchCode"), HtmlInputHidden).Value
                            drdel("ItemSlno") = CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                            drdel("ExpDate") = CType(.Items(i).FindControl("hidExpDate"), HtmlInputHidden).Value
                            drdel("BQty") = CType(.Items(i).FindControl("hidBQty"), HtmlInputHidden).Value
                            drdel("DocDt") = CType(.Items(i).FindControl("hidDocDt"), HtmlInputHidden).Value
                            drdel("DocType") = CType(.Items(i).FindControl("hidDocType"), HtmlInputHidden).Value
                            drdel("DocNo") = CType(.Items(i).FindControl("hidDocNo"), HtmlInputHidden).Value
                            drdel("ItcSlno") = CType(.Items(i).FindControl("hidItcslno"), HtmlInputHidden).Value
                            drdel("Saved") = CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                            drdel("Edited") = CType(.Items(i).FindControl("hidEdited"), HtmlInputHidden).Value
                            MaxIndex = CInt(drdel("ItemSlno"))
                            ' Only the targeted saved row gets Removed forced to 1; every other
                            ' kept row carries its existing flag forward.
                            If (e.CommandArgument = CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value) And (CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value = 1) Then
                                drdel("Removed") = 1
                            Else
                                drdel("Removed") = CType(.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                            End If
                            drdel("ItemSlno") = CType(.Items(i).FindControl("hidSlno"), HtmlInputHidden).Value
                            MaxIndex = CInt(drdel("ItemSlno"))
                            dtMain.Rows.Add(drdel)
                        End If
                    Next
                End With
                dtMain.AcceptChanges()
                RptKitDetails.DataSource = dtMain
                RptKitDetails.DataBind()
                RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0).FindControl("TxtKitName").Focus()

            ' Blanks the footer entry fields. hdnMode and hidFootItemSlno are left as they are, so
            ' a pending edit still targets its row on the next AddRow.
            Case "ClearItem"
                Dim ClearCtrl As Control
                ClearCtrl = RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0)
                CType(ClearCtrl.FindControl("hidFootKitCode"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("TxtKitName"), HtmlInputText).Value = ""
                CType(ClearCtrl.FindControl("TxtQty"), HtmlInputText).Value = ""
                CType(ClearCtrl.FindControl("hidBExpDate"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("TxtBatchList"), HtmlInputText).Value = ""
                CType(ClearCtrl.FindControl("hidBQty"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("hidBDocDt"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("hidBDocNo"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("hidBDocType"), HtmlInputHidden).Value = ""
                CType(ClearCtrl.FindControl("hidBItcslno"), HtmlInputHidden).Value = ""
                ClearCtrl = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Hides data rows flagged Removed. Hidden items still stay in Items, so the rebuild loops in
    ''' ItemCommand and SaveKitIssue still see them. AndAlso skips the hidden-field lookup for
    ''' header and footer items.
    ''' </summary>
    Protected Sub RptKitDetails_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptKitDetails.ItemDataBound
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) AndAlso CType(e.Item.FindControl("hidRemoved"), HtmlInputHidden).Value = 1 Then
            e.Item.Visible = False
        End If
    End Sub

    Protected Sub btSavenew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSavenew.Click
        SaveKitIssue()
    End Sub

    ''' <summary>
    ''' Builds one header DTO and one detail DTO per repeater item. Each detail is priced from the
    ''' matching batch row in the source outlet's stock and gets flags from the product list. The
    ''' amounts are summed into the header, and everything goes to SaveDepartmentIssue in one call.
    ''' </summary>
    Private Sub SaveKitIssue()
        Try
            Dim dto = New Cylaza.Mediware.CAS.Core.DepartmentIssueDto
            Dim objDeptIssueDetList As List(Of Cylaza.Mediware.CAS.Core.DepartmentIssueDto) = New List(Of Cylaza.Mediware.CAS.Core.DepartmentIssueDto)
            Dim cssdbll As New Cylaza.Mediware.CAS.Domain.CssdBLL
            ' Validation runs before GenerateIssueNo, so a page that fails validation never asks
            ' for an issue number.
            If Not ValidatePage() Then Exit Sub

            dto.IMC_OUCODE = hidToOutCode.Value
            ' The same issue number goes on the header and on every detail.
            Dim IssueNo = DepIssueBll.GenerateIssueNo(hidFrmOutCode.Value.Trim)
            dto.IM_NO = IssueNo
            dto.UserCode = Session("UserCode").ToString

            dto.OU_CODE = hidFrmOutCode.Value.Trim
            dto.MultiHospitalCode = Session("HoCode").ToString

            _genFun.ConvertToDate(txtentdate.Value, dto.IssueDate, "dd/MM/yyyy")
            Dim TotalAmount As Double = 0
            Dim dtOutStock As DataTable

            With RptKitDetails

                ' Loops over every item, including rows hidden as Removed.
                For cnt = 0 To RptKitDetails.Items.Count - 1
                    Dim objDeptIssueDet As New Cylaza.Mediware.CAS.Core.DepartmentIssueDto
                    objDeptIssueDet.IT_CODE = CType(.Items(cnt).FindControl("hidKitCode"), HtmlInputHidden).Value
                    objDeptIssueDet.IM_NO = IssueNo
                    objDeptIssueDet.ITC_BATCHNO = CType(.Items(cnt).FindControl("hidBatchCode"), HtmlInputHidden).Value
                    objDeptIssueDet.ITC_DOCNO = CType(.Items(cnt).FindControl("hidDocNo"), HtmlInputHidden).Value
                    objDeptIssueDet.ITC_DOCTYPE = CType(.Items(cnt).FindControl("hidDocType"), HtmlInputHidden).Value
                    objDeptIssueDet.ITC_SLNO = CType(.Items(cnt).FindControl("hidItcSlno"), HtmlInputHidden).Value
                    ' The document date is parsed here and formatted back to dd/MM/yyyy for the
                    ' stock filter below, so the stock row must carry the same day.
                    _genFun.ConvertToDate(CType(.Items(cnt).FindControl("hidDocDt"), HtmlInputHidden).Value, objDeptIssueDet.ITD_DOCDT, "dd/MM/yyyy")
                    ' The stock for this kit at the source outlet is fetched once per item, then
                    ' narrowed to the exact batch record below.
                    dtOutStock = DepIssueBll.GetCSSDBatchDetailsForMedicine(objDeptIssueDet.IT_CODE, hidFrmOutCode.Value.Trim)
                    Dim drOutbatch As DataRow
                    Dim criteria As String = "OU_CODE='" & hidFrmOutCode.Value.Trim & "' AND "
                    criteria += " IT_CODE= '" & objDeptIssueDet.IT_CODE & "' "
                    criteria += " AND ITC_DOCNO= '" & objDeptIssueDet.ITC_DOCNO & "' "
                    criteria += " AND ITD_DOCDT= '" & _genFun.GetDateString(objDeptIssueDet.ITD_DOCDT, "dd/MM/yyyy") & "' "
                    criteria += " AND ITC_DOCTYPE='" & objDeptIssueDet.ITC_DOCTYPE & "' "
                    criteria += " AND ITC_SLNO= '" & objDeptIssueDet.ITC_SLNO & "' "
                    ' The batch record is matched on outlet, kit, document number, document date,
                    ' document type and slno; FirstOrDefault gives Nothing when none match.
                    drOutbatch = dtOutStock.Select(criteria).FirstOrDefault()
                    ' With no matching batch row, the detail is still added and summed, carrying
                    ' only the fields set above.
                    If Not IsNothing(drOutbatch) Then


                        objDeptIssueDet.IDN_QTY = CType(.Items(cnt).FindControl("hidQty"), HtmlInputHidden).Value
                        ' Null loose count, purchase rate and purchase type fall back to 0 through
                        ' IIf.
                        objDeptIssueDet.IDN_LOOSE = CType(IIf(IsDBNull(drOutbatch("ITN_LOOSE")), 0, drOutbatch("ITN_LOOSE")), Integer)
                        objDeptIssueDet.ITN_PRATE = CType(IIf(IsDBNull(drOutbatch("ITN_PRATE")), 0, drOutbatch("ITN_PRATE")), Double)
                        _genFun.ConvertToDate(CType(.Items(cnt).FindControl("hidExpDate"), HtmlInputHidden).Value, objDeptIssueDet.ITD_EXPDATE, "dd/MM/yyyy")
                        objDeptIssueDet.ITC_PURTYPE = CType(IIf(IsDBNull(drOutbatch("ITC_PURTYPE")), 0, drOutbatch("ITC_PURTYPE")), String)
                        ' The stock setting of the destination outlet comes from a data-oucstk
                        ' attribute on its hidden code input.
                        objDeptIssueDet.OUC_STOCK = hidToOutCode.Attributes("data-oucstk")
                        ' Session OutletCode is the same value Page_Load trimmed into
                        ' hidFrmOutCode.
                        objDeptIssueDet.OU_CODE = Session("OutletCode").ToString
                        objDeptIssueDet.ITN_MRP = CType(IIf(IsDBNull(drOutbatch("ITN_MRP")), 0, drOutbatch("ITN_MRP")), Double)
                        ' Amount is quantity times MRP; for example, quantity 3 at MRP 120.5 gives
                        ' 361.5. ITN_ACTMRP gets the same product.
                        objDeptIssueDet.IDN_AMOUNT = objDeptIssueDet.IDN_QTY * objDeptIssueDet.ITN_MRP
                        objDeptIssueDet.ITN_ACTMRP = objDeptIssueDet.IDN_QTY * objDeptIssueDet.ITN_MRP
                        ' The MRP type and strip count are cast with no DBNull fallback, so a null
                        ' there raises and is handled by the outer Catch.
                        objDeptIssueDet.ITC_MRPTYPE = CType(drOutbatch("ITC_MRPTYPE"), String)
                        objDeptIssueDet.ITN_STRIP = CType(drOutbatch("ITN_STRIP"), Integer)

                        Dim dtproduct As DataTable
                        Dim drproduct As DataRow

                        ' The full product list is fetched with an empty filter for each item,
                        ' then searched by kit code.
                        dtproduct = cssdbll.GetCSSDProducts("")
                        criteria = ""
                        criteria += " IT_CODE= '" & objDeptIssueDet.IT_CODE & "'"
                        drproduct = dtproduct.Select(criteria).FirstOrDefault
                        ' A missing product stops the whole save before SaveDepartmentIssue runs,
                        ' so none of the details are sent.
                        If IsNothing(drproduct) Then
                            _genFun.RunScript(Me, "ShowError('Warning','Item not found')", False)
                            Exit Sub
                        End If
                        objDeptIssueDet.MCC_STOCKABLE = drproduct("MCC_STOCKABLE").ToString
                        objDeptIssueDet.MCC_BATCHRQD = drproduct("MCC_BATCHRQD").ToString


                        objDeptIssueDet.IDN_QOH = CType(.Items(cnt).FindControl("hidBQty"), HtmlInputHidden).Value

                        objDeptIssueDet.SU_CODE = CType(IIf(IsDBNull(drOutbatch("SU_CODE")), "", drOutbatch("SU_CODE")), String)
                        ' Pack, tax code and tax percent are also cast with no DBNull fallback.
                        objDeptIssueDet.ITN_PACK = CType(drOutbatch("ITN_PACK"), Double)
                        objDeptIssueDet.TX_CODE = CType(drOutbatch("TX_CODE"), String)
                        objDeptIssueDet.TXN_SALPER = CType(drOutbatch("TXN_SALPER"), Double)
                        objDeptIssueDet.IMC_OUCODE = hidToOutCode.Value

                    End If
                    TotalAmount += objDeptIssueDet.IDN_AMOUNT
                    objDeptIssueDetList.Add(objDeptIssueDet)
                Next
            End With
            ' The header total is the sum of the detail amounts, including any left at their
            ' default when no batch row matched.
            dto.IMN_AMOUNT = TotalAmount
            Dim _Result As Boolean = DepIssueBll.SaveDepartmentIssue(dto, objDeptIssueDetList)
            ' False is reported as insufficient batch quantity. True shows success and reloads the
            ' page.
            If _Result = False Then

                _genFun.RunScript(Me, "ShowError('Warning','Insufficient Quantity On Batch')", False)
            ElseIf _Result = True Then

                _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully');location.reload();", False)
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Not Saved')", False)

            End If

        Catch ex As Exception
            ' Any exception is logged with the request URL, and a generic error message is queued.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Error...');", True)
        End Try


    End Sub

    ''' <summary>
    ''' Requires a destination outlet code and at least one repeater item. The item count includes
    ''' hidden Removed rows, so a grid with only such rows passes.
    ''' </summary>
    Private Function ValidatePage() As Boolean
        If (hidToOutCode.Value = "") Then
            _genFun.RunScript(Me, "ShowError('Warning','Please Select To Outlet')", False)
            txttooutlet.Focus()
            Return False
        ElseIf RptKitDetails.Items.Count = 0 Then
            _genFun.RunScript(Me, "ShowError('Warning','Please Add Kit Details')", False)

            Dim PoCtrl As Control
            PoCtrl = RptKitDetails.Controls(RptKitDetails.Controls.Count - 1).Controls(0)
            CType(PoCtrl.FindControl("TxtKitName"), HtmlInputText).Focus()
            PoCtrl = Nothing
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Switches between the entry panel and the search panel according to the button's own caption.
    ''' Every click resets the search range to the ten days ending today; the invariant culture
    ''' keeps the slashes literal.
    ''' </summary>
    Protected Sub ViewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewButton.Click
        txtIssueDateTo.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        txtIssueDateFrm.Value = DateTime.Now.AddDays(-10).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        ' Going back clears all search filters and shows btSave again.
        If ViewButton.Text = "Back" Then
            DataDiv.Visible = True
            DataDiv1.Visible = False
            ViewButton.Text = "Search"
            txtOutletTo.Value = ""
            txtIssueKitName.Value = ""
            txtBatchName.Value = ""
            hidOutletCode.Value = ""
            hidtxtKitnameCode.Value = ""
            btSave.Visible = True
        Else
            ' Entering search mode hides btSave and runs a search at once with the default date
            ' range.
            btSave.Visible = False

            DataDiv.Visible = False
            DataDiv1.Visible = True
            ViewButton.Text = "Back"
            txtOutletTo.Focus()

            SearchIssuedKit()

        End If


    End Sub
    ''' <summary>
    ''' Builds a filter text for GetCSSDIssuedKit. The session outlet and a date range are required;
    ''' kit code, destination outlet and batch are optional partial matches. Exceptions are rethrown
    ''' to the caller.
    ''' </summary>
    Private Sub SearchIssuedKit()
        Dim objCriteria As New Cylaza.Mediware.CAS.Core.Criteria
        Dim fdate, tdate As Date
        Dim dt As New DataTable
        Dim objGenFunc As New GenFunction
        Dim cssdbll As New Cylaza.Mediware.CAS.Domain.CssdBLL

        Dim sCriteria As String = ""


        Try
            objCriteria.Clear()
            RepeaterIssuedKit.DataSource = Nothing
            RepeaterIssuedKit.DataBind()

            Dim OutCode As Object = Session("OutletCode")
            ' Late-bound comparison treats a missing session value as equal to "", so both cases
            ' stop here.
            If OutCode = "" Then
                RunScript("ShowError('Warning','Select Valid Outlet')")
                Exit Sub
            End If
            sCriteria = " D.OU_CODE ='" & OutCode & "'"

            If txtIssueDateFrm.Value = "" Then
                RunScript("ShowError('Warning','Please Enter from Date')")
                Exit Sub
            End If
            objGenFunc.ConvertToDate(txtIssueDateFrm.Value, fdate, "dd/MM/yyyy")

            If txtIssueDateTo.Value = "" Then
                RunScript("ShowError('Warning','Please Enter To Date')")
                Exit Sub
            End If
            objGenFunc.ConvertToDate(txtIssueDateTo.Value, tdate, "dd/MM/yyyy")

            If fdate.ToString.Trim.Length > 0 And tdate.ToString.Trim.Length > 0 Then
                ' Restricts the day part of IMD_DATE to the inclusive range between the two parsed
                ' dates, both passed through TO_DATE.
                sCriteria = sCriteria & "AND TRUNC (D.IMD_DATE) BETWEEN TO_DATE ('" & fdate.ToString("dd/MM/yyyy") & "',  'dd-MM-yyyy hh24:mi:ss')  And TO_DATE ('" & tdate.ToString("dd/MM/yyyy") & "',  'dd-MM-yyyy hh24:mi:ss')  "
            End If

            If hidtxtKitnameCode.Value.Trim.Length > 0 Then
                ' Kit code and destination outlet are upper-cased with quotes stripped. The batch
                ' keeps its case and has quotes doubled instead.
                sCriteria = sCriteria & "AND D.IT_CODE LIKE '%" & hidtxtKitnameCode.Value.Trim.ToUpper.Replace("'", "") & "%'  "
            End If

            If hidOutletCode.Value.Trim.Length > 0 Then
                sCriteria = sCriteria & " AND  D.IMC_OUCODE LIKE '%" & hidOutletCode.Value.Trim.ToUpper.Replace("'", "") & "%' "
            End If

            If txtBatchName.Value.Trim.Length > 0 Then
                sCriteria = sCriteria & " AND  D.ITC_BATCHNO LIKE '%" & txtBatchName.Value.Trim.Replace("'", "''") & "%' "
            End If

            If sCriteria = "" Then
                objGenFunc.RunScript(Me, "ShowError('Warning','Give atleast one criteria');", False)
                txtOutletTo.Focus()
                Exit Sub
            End If

            ' The repeater was cleared at the start, so a failing query leaves no stale results
            ' showing.
            dt = cssdbll.GetCSSDIssuedKit(sCriteria)

            RepeaterIssuedKit.DataSource = dt
            RepeaterIssuedKit.DataBind()
            If dt.Rows.Count = 0 Then objGenFunc.RunScript(Me, "ShowError('Warning','No Data found in given criteria');", False)
            txtOutletTo.Focus()


        Catch ex As Exception
            ' The table is disposed and the exception is rethrown. BtnSearch_ServerClick logs it;
            ' ViewButton_Click does not catch it.
            dt.Dispose()
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' addScriptTag wraps the script in a jQuery document-ready callback. The key combines a
    ''' timestamp with a random number so several scripts queued in one request register separately.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Runs the search, logs any failure, and queues SetPagination in Finally so it runs whether or
    ''' not the search succeeded.
    ''' </summary>
    Protected Sub BtnSearch_ServerClick(sender As Object, e As EventArgs) Handles BtnSearch.ServerClick
        Dim objgenfunc As New GenFunction
        Try
            SearchIssuedKit()
        Catch ex As Exception
            objgenfunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

            objgenfunc.RunScript(Me, "ShowError('Warning','Failed Search');", True)
        Finally
            objgenfunc.RunScript(Me, "SetPagination();", True)

        End Try

    End Sub
End Class
