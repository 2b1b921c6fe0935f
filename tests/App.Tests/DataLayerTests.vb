Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>The data layer as the page calls it, against the seeded database.</summary>
Public Class DataLayerTests
    ''' <summary>
    ''' One instance serves the helpers, and xUnit makes a new test-class instance for each test.
    ''' </summary>
    Private ReadOnly Issues As New DepartmentIssueBLL

    Private Function Batch(ByVal kit As String, ByVal batchNo As String) As DataRow
        ' Reads the batch from the same list the page uses, at outlet CSSD. FirstOrDefault gives
        ' Nothing once the batch has no stock, because that list drops qoh 0.
        Return Issues.GetCSSDBatchDetailsForMedicine(kit, "CSSD").Select("ITC_BATCHNO='" & batchNo & "'").FirstOrDefault
    End Function

    ''' <summary>Header and one row, filled from the batch as the page fills them.</summary>
    Private Function Save(ByVal kit As String, ByVal batchNo As String, ByVal qty As Double, ByRef issueNo As String) As Boolean
        Dim gen As New GenFunction
        Dim b = Batch(kit, batchNo)
        issueNo = Issues.GenerateIssueNo("CSSD")
        ' Both amounts are quantity times MRP, so 3 kits at MRP 50 give 150.
        Dim header As New DepartmentIssueDto With {.IM_NO = issueNo, .OU_CODE = "CSSD", .IMC_OUCODE = "ICU", .IssueDate = Today,
            .UserCode = "tester", .MultiHospitalCode = "H1", .IMN_AMOUNT = qty * b("ITN_MRP")}
        Dim row As New DepartmentIssueDto With {.IM_NO = issueNo, .IT_CODE = kit, .ITC_BATCHNO = batchNo, .ITC_DOCNO = b("ITC_DOCNO"),
            .ITC_DOCTYPE = b("ITC_DOCTYPE"), .ITC_SLNO = b("ITC_SLNO"), .IDN_QTY = qty, .ITN_MRP = b("ITN_MRP"), .IDN_AMOUNT = qty * b("ITN_MRP")}
        ' The batch list gives dates as dd/MM/yyyy text, so they are parsed back. The document
        ' date must equal the stored one, or the stock update matches nothing.
        gen.ConvertToDate(b("ITD_DOCDT"), row.ITD_DOCDT, "dd/MM/yyyy")
        gen.ConvertToDate(b("ITD_EXPDATE"), row.ITD_EXPDATE, "dd/MM/yyyy")
        Return Issues.SaveDepartmentIssue(header, New List(Of DepartmentIssueDto) From {row})
    End Function

    <Fact>
    Public Sub SaveStoresTheIssueAndLowersTheBatchStock()
        Dim issueNo As String = ""
        ' Read before saving, so the check holds whatever earlier tests left in the seeded stock.
        Dim before As Decimal = Batch("KIT003", "SB301")("ITN_QOH")
        Assert.True(Save("KIT003", "SB301", 3, issueNo))
        Assert.Equal(before - 3, CDec(Batch("KIT003", "SB301")("ITN_QOH")))
        ' The criteria text goes straight into the WHERE clause over alias D, and the new row is
        ' then picked out by its issue number.
        Dim found = New CssdBLL().GetCSSDIssuedKit(" D.OU_CODE ='CSSD' AND D.IT_CODE LIKE '%KIT003%'  ").Select("IM_NO='" & issueNo & "'")
        Assert.Single(found)
        Assert.Equal("Intensive Care Unit", found(0)("OUC_DESC"))
        Assert.Equal(3D, CDec(found(0)("IDN_QTY")))
    End Sub

    <Fact>
    Public Sub SaveAskingMoreThanTheBatchHoldsStoresNothing()
        Dim issueNo As String = ""
        Dim before As Decimal = Batch("KIT001", "DB102")("ITN_QOH")
        ' One more than the batch holds trips the stock guard: False, the stock unchanged and no
        ' header stored under the drawn number.
        Assert.False(Save("KIT001", "DB102", before + 1, issueNo))
        Assert.Equal(before, CDec(Batch("KIT001", "DB102")("ITN_QOH")))
        Assert.Empty(New CssdBLL().GetCSSDIssuedKit(" D.OU_CODE ='CSSD'").Select("IM_NO='" & issueNo & "'"))
    End Sub

    <Fact>
    Public Sub IssueNumbersDoNotRepeat()
        ' Five numbers drawn in a row must all differ.
        Dim numbers = Enumerable.Range(1, 5).Select(Function(i) Issues.GenerateIssueNo("CSSD")).ToList
        Assert.Equal(5, numbers.Distinct.Count)
    End Sub

    <Fact>
    Public Sub IssuedKitSearchTakesThePageCriteria()
        Dim issueNo As String = ""
        Assert.True(Save("KIT002", "LB201", 1, issueNo))
        Dim today = Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' Criteria built in the page's form: a date range of today only, plus LIKE filters on kit,
        ' To outlet and batch.
        Dim criteria = " D.OU_CODE ='CSSD'" & "AND TRUNC (D.IMD_DATE) BETWEEN TO_DATE ('" & today & "',  'dd-MM-yyyy hh24:mi:ss')  And TO_DATE ('" & today & "',  'dd-MM-yyyy hh24:mi:ss')  " &
            "AND D.IT_CODE LIKE '%KIT002%'  " & " AND  D.IMC_OUCODE LIKE '%ICU%' " & " AND  D.ITC_BATCHNO LIKE '%LB2%' "
        Dim dt = New CssdBLL().GetCSSDIssuedKit(criteria)
        Assert.Single(dt.Select("IM_NO='" & issueNo & "'"))
        Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Delivery Kit", r("ITC_DESC")))
        ' Changing only the To outlet filter to OT1 must drop the issue, which shows that this
        ' filter applies.
        Assert.Empty(New CssdBLL().GetCSSDIssuedKit(criteria.Replace("%ICU%", "%OT1%")).Select("IM_NO='" & issueNo & "'"))
    End Sub

    <Fact>
    Public Sub GetOutletsFindsTheSessionOutletAsACssdStore()
        ' Code CSSD with type C finds the store. ICU exists as an outlet but is not type C, so the
        ' second call finds none.
        Dim dt = New DialysisBLL().GetOutlets("CSSD", "C")
        Assert.Equal("CSSD Store", dt.Rows(0)("OUC_DESC").ToString.Trim)
        Assert.Equal(0, New DialysisBLL().GetOutlets("ICU", "C").Rows.Count)
    End Sub
End Class
