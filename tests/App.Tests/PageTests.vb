Imports System.Globalization
Imports Cylaza.Mediware.CAS.Domain

' One test at a time: a test may make a table unreadable for a moment.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The jobs of the Kit Issue page through the running site, as a browser drives them.</summary>
Public Class PageTests
    Private Shared Function Stock(ByVal kitCode As String, ByVal batchNo As String) As Decimal
        ' Stock as the batch list reports it. Index 0 throws when the batch has no stock on hand,
        ' since that list omits qoh 0.
        Return New DepartmentIssueBLL().GetCSSDBatchDetailsForMedicine(kitCode, "CSSD").Select("ITC_BATCHNO='" & batchNo & "'")(0)("ITN_QOH")
    End Function

    <Fact>
    Public Sub OpensWithTheSignedInOutletAndToday()
        Dim s As New PageSession("CSSD")
        ' The read-only From outlet box shows the description of the signed-in outlet code, and
        ' the date box holds today in dd/MM/yyyy.
        Assert.Contains("id=""txtfromoutlet"" type=""text"" readonly=""readonly"" style=""width: 75%;"" value=""CSSD Store""", s.Page)
        Assert.Contains("id=""txtentdate"" type=""text"" value=""" & Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & """", s.Page)
        Assert.Contains("data-class=""clskitname""", s.Page)
        Assert.Empty(s.Column("hidKitCode"))
        ' The Close button's script closes the parent page's dialog that hosts this page.
        Assert.Contains("$(document).on('click', '#CloseButton', function () {" & vbLf & "                window.parent.$('#CallingPageDiv').dialog('close');", s.Page)
    End Sub

    <Fact>
    Public Sub WithoutAnOutletWarnsAndClosesTheDialog()
        ' Signing in with an empty OutletCode leaves none in the session. The page then warns and
        ' its startup script closes the parent dialog.
        Dim s As New PageSession("")
        Assert.Equal({"Please select an Outlet"}, s.Messages)
        Assert.Contains("window.parent.$('#CallingPageDiv').dialog('close');Sys.Application", s.Page.Replace(vbLf, ""))
    End Sub

    <Fact>
    Public Sub AddRowWarnsOfBlankFieldsAndDuplicatesElseNumbersTheRow()
        Dim s As New PageSession("CSSD")
        ' The checks run in the order kit, quantity, batch, so each click shows only the message
        ' for the first missing field.
        s.Click("imgAdd")
        Assert.Equal({"Kit Name cannot be blank"}, s.Messages)
        s.Click("imgAdd", s.Entry("hidFootKitCode"), "KIT001")
        Assert.Equal({"Quantity cannot be blank"}, s.Messages)
        s.Click("imgAdd", s.Entry("hidFootKitCode"), "KIT001", s.Entry("TxtQty"), "2")
        Assert.Equal({"Batch Name cannot be blank"}, s.Messages)
        s.AddKit("KIT001", "DB101", "2")
        s.AddKit("KIT002", "LB201", "1")
        Assert.Empty(s.Messages)
        Assert.Equal({"KIT001", "KIT002"}, s.Column("hidKitCode"))
        ' Rows are numbered 1 and 2 in the order they were added.
        Assert.Equal({"1", "2"}, s.Column("hidSlno"))
        ' The same kit again is refused even though its quantity differs, and the existing row
        ' keeps quantity 1.
        s.AddKit("KIT002", "LB201", "3")
        Assert.Equal({"Kit Already added"}, s.Messages)
        Assert.Equal({"2", "1"}, s.Column("hidQty"))
    End Sub

    <Fact>
    Public Sub EditRowLoadsTheEntryLineAndAddRowUpdatesThatRow()
        Dim s As New PageSession("CSSD")
        s.AddKit("KIT001", "DB101", "2")
        s.AddKit("KIT002", "LB201", "1")
        ' Click takes the first imgEdit in the page, which belongs to the first row, KIT001.
        s.Click("imgEdit")
        Assert.Contains("value=""Dressing Kit"" />", s.Page.Substring(s.Page.IndexOf(s.Entry("TxtKitName"))))
        ' Add after Edit replaces the edited row in place instead of appending, so row order and
        ' the other row stay as they were.
        s.Click("imgAdd", s.Entry("TxtQty"), "5")
        Assert.Equal({"KIT001", "KIT002"}, s.Column("hidKitCode"))
        Assert.Equal({"5", "1"}, s.Column("hidQty"))
    End Sub

    <Fact>
    Public Sub DeleteRowRemovesTheRow()
        Dim s As New PageSession("CSSD")
        s.AddKit("KIT001", "DB101", "2")
        s.AddKit("KIT002", "LB201", "1")
        ' Deletes the first row, KIT001.
        s.Click("imgDelete")
        Assert.Equal({"KIT002"}, s.Column("hidKitCode"))
    End Sub

    <Fact>
    Public Sub ClearItemEmptiesTheEntryLine()
        Dim s As New PageSession("CSSD")
        ' The fields are set in the post itself, and the clear must render all of them empty.
        s.Click("imgclear", s.Entry("TxtKitName"), "Dressing Kit", s.Entry("hidFootKitCode"), "KIT001", s.Entry("TxtQty"), "4", s.Entry("hidBExpDate"), "01/01/2030")
        Assert.Matches("TxtKitName"" [^>]*value="""" />", s.Page)
        Assert.Matches("TxtQty"" [^>]*value="""" />", s.Page)
        Assert.Matches("hidBExpDate"" type=""hidden"" value="""" />", s.Page)
    End Sub

    <Fact>
    Public Sub SaveWarnsOrStoresTheIssueAndLowersTheStock()
        Dim s As New PageSession("CSSD")
        ' btSavenew is posted by name with an empty value, as a submit button sends it.
        s.Post("btSavenew", "")
        Assert.Equal({"Please Select To Outlet"}, s.Messages)
        ' hidToOutCode carries the To outlet that the outlet list sets in the browser.
        s.Post("btSavenew", "", "hidToOutCode", "OT1")
        Assert.Equal({"Please Add Kit Details"}, s.Messages)
        s.AddKit("KIT001", "DB101", "2")
        Dim before = Stock("KIT001", "DB101")
        ' The issue count is taken before saving, so the check counts only this save's row.
        Dim issued = New CssdBLL().GetCSSDIssuedKit(" D.IMC_OUCODE = 'OT1' AND D.IT_CODE = 'KIT001'").Rows.Count
        s.Post("btSavenew", "", "hidToOutCode", "OT1")
        Assert.Equal({"Data Saved Successfully"}, s.Messages)
        Assert.Equal(before - 2, Stock("KIT001", "DB101"))
        Assert.Equal(issued + 1, New CssdBLL().GetCSSDIssuedKit(" D.IMC_OUCODE = 'OT1' AND D.IT_CODE = 'KIT001'").Rows.Count)

        s = New PageSession("CSSD")
        ' 100 exceeds the seeded stock of 5, so the save's stock guard fails and nothing is
        ' stored.
        s.AddKit("KIT001", "DB102", "100")
        s.Post("btSavenew", "", "hidToOutCode", "OT1")
        Assert.Equal({"Insufficient Quantity On Batch"}, s.Messages)
        Assert.Equal(5D, Stock("KIT001", "DB102"))
    End Sub

    <Fact>
    Public Sub SearchViewListsTheLastTenDaysAndBackReturns()
        Dim s As New PageSession("CSSD")
        s.AddKit("KIT002", "LB201", "1")
        s.AddKit("KIT003", "SB301", "1")
        s.Post("btSavenew", "", "hidToOutCode", "LAB")
        ' Posting __EVENTTARGET stands for a control's script postback. ViewButton opens the
        ' search view, where the same button reads Back.
        s.Post("__EVENTTARGET", "ViewButton")
        Assert.Contains("value=""Back""", s.Page)
        ' The search view's From date defaults to ten days before today.
        Assert.Contains("id=""txtIssueDateFrm"" type=""text"" style=""width: 75%;"" value=""" & Now.AddDays(-10).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), s.Page)
        Assert.Contains("Labour Room", s.Page)
        Assert.DoesNotContain("id=""DataDiv""", s.Page)
        ' The kit filter is set by both the visible name and the hidden code.
        s.Post("__EVENTTARGET", "BtnSearch", "txtIssueKitName", "Delivery Kit", "hidtxtKitnameCode", "KIT002")
        Assert.DoesNotContain("Suture Kit", s.Page)
        ' Back returns to the entry view, which renders DataDiv and not DataDiv1.
        s.Post("__EVENTTARGET", "ViewButton")
        Assert.Contains("id=""DataDiv""", s.Page)
        Assert.DoesNotContain("id=""DataDiv1""", s.Page)

        ' Back empties the kit filter with its box: Search again lists the other kits' issues too.
        s.Post("__EVENTTARGET", "ViewButton")
        Assert.Contains("Suture Kit", s.Page)
    End Sub

    <Fact>
    Public Sub SearchFiltersTheIssuedKitsAndPagesThem()
        Dim s As New PageSession("CSSD")
        s.AddKit("KIT002", "LB201", "1")
        s.AddKit("KIT001", "DB101", "1")
        s.Post("btSavenew", "", "hidToOutCode", "LAB")
        s.Post("__EVENTTARGET", "ViewButton")
        s.Post("__EVENTTARGET", "BtnSearch", "hidOutletCode", "LAB", "hidtxtKitnameCode", "KIT002", "txtBatchName", "LB2")
        Assert.Contains("Delivery Kit", s.Page)
        Assert.DoesNotContain("Dressing Kit", s.Page)
        ' Found rows register SetPagination through RunScript with addReady.
        Assert.Contains("$(document).ready(function() {   SetPagination();});", s.Page)
        s.Post("__EVENTTARGET", "BtnSearch", "hidOutletCode", "LAB", "hidtxtKitnameCode", "KIT002", "txtBatchName", "NOSUCH")
        ' Criteria that match no row show this message instead of an empty grid.
        Assert.Equal({"No Data found in given criteria"}, s.Messages)

        ' A database failure during the search reaches BtnSearch's handler: the issued kits are made unreadable for a moment.
        Using con As New Npgsql.NpgsqlConnection(Configuration.ConfigurationManager.ConnectionStrings("KitIssue").ConnectionString)
            con.Open()
            ' Revoking SELECT on issue_detail from the site's role kitissue makes the search query
            ' fail inside BtnSearch's handler.
            Dim cmd As New Npgsql.NpgsqlCommand("REVOKE SELECT ON issue_detail FROM kitissue", con)
            cmd.ExecuteNonQuery()
            Try
                s.Post("__EVENTTARGET", "BtnSearch")
                Assert.Equal({"Failed Search"}, s.Messages)
            Finally
                ' Runs in Finally, so the grant is restored even when the assertion fails.
                cmd.CommandText = "GRANT SELECT ON issue_detail TO kitissue"
                cmd.ExecuteNonQuery()
            End Try
        End Using
    End Sub
End Class
