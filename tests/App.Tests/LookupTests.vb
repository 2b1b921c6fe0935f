Imports System.Globalization
Imports System.Web.Script.Serialization

''' <summary>The lists that the page's script asks of KitLookup.axd, through the running site.</summary>
Public Class LookupTests
    Private Shared Function Lookup(ByVal s As PageSession, ByVal query As String) As List(Of Dictionary(Of String, Object))
        ' Each call is a GET carrying the signed-in session's cookies, and the JSON array is read
        ' back as dictionaries keyed as KitLookup writes them.
        Return New JavaScriptSerializer().Deserialize(Of List(Of Dictionary(Of String, Object)))(s.Get("/CSSD/KitLookup.axd?" & query))
    End Function

    <Fact>
    Public Sub BatchesOfAKitComeWithTheEntryLineFields()
        Dim s As New PageSession("CSSD")
        ' The empty term keeps every batch, and DB102 of KIT001 is picked out by its value field.
        Dim b = Lookup(s, "list=batch&kit=KIT001&term=").Single(Function(x) x("value") = "DB102")
        ' The seeded batch's dates are set relative to today: expiry 240 days ahead and document
        ' date 10 days back, both as dd/MM/yyyy text.
        Assert.Equal(Today.AddDays(240).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), b("expiry"))
        Assert.Equal(5, CInt(b("qty")))
        Assert.Equal(Today.AddDays(-10).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), b("docDate"))
        Assert.Equal({"STR", "ST2", "1"}, {b("docType"), b("docNo"), b("slno")})
        ' A kit with no batches yields an empty array.
        Assert.Empty(Lookup(s, "list=batch&kit=NOKIT&term="))
    End Sub

    <Fact>
    Public Sub ToOutletsLeaveOutTheFromOutlet()
        Dim codes = Lookup(New PageSession("CSSD"), "list=outlet&term=").Select(Function(x) x("code")).ToList
        ' The From outlet CSSD is left out, so only the other three come back. They are sorted
        ' here because the handler keeps the query's description order.
        Assert.Equal({"ICU", "LAB", "OT1"}, codes.OrderBy(Function(c) c))
    End Sub
End Class
