Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Domain

''' <summary>A browser's session on the running site: signs in through the stand-in, keeps the last
''' page and posts its form back with the fields a user or the page's script would fill.</summary>
Public Class PageSession
    Public Shared ReadOnly SiteUrl As String = ConfigurationManager.AppSettings("SiteUrl")
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Page As String

    Public Sub New(ByVal outletCode As String)
        Page = [Get]("/SignIn.axd?UserCode=tester&HoCode=H1&OutletCode=" & outletCode)
    End Sub

    Public Function [Get](ByVal path As String) As String
        Return Client.GetStringAsync(SiteUrl & path).Result
    End Function

    ''' <summary>The form's text and hidden fields as rendered, changed by the given name, value pairs.</summary>
    Public Function Post(ByVal ParamArray values() As String) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Page, "<input name=""([^""]+)""[^>]*type=""(?:hidden|text)""[^>]*?(?:value=""([^""]*)"")?\s*/>")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each m As Match In Regex.Matches(Page, "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form(m.Groups(1).Value) = m.Groups(2).Value
        Next
        For i = 0 To values.Length - 1 Step 2
            form(values(i)) = values(i + 1)
        Next
        Dim response = Client.PostAsync(SiteUrl & "/CSSD/CSSDKitIssue.aspx", New FormUrlEncodedContent(form)).Result
        Page = response.Content.ReadAsStringAsync.Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return Page
    End Function

    ''' <summary>Clicks an image button of the kit grid: the entry line's (imgAdd, imgclear) or the first row's.</summary>
    Public Function Click(ByVal button As String, ByVal ParamArray values() As String) As String
        Dim name = Regex.Match(Page, "name=""(RptKitDetails\$ctl\d+\$" & button & ")""").Groups(1).Value
        Return Post(values.Concat({name & ".x", "1", name & ".y", "1"}).ToArray)
    End Function

    ''' <summary>The entry line's field names: the footer's naming container moves as rows are added.</summary>
    Public Function Entry(ByVal field As String) As String
        Return Regex.Match(Page, "name=""(RptKitDetails\$ctl\d+\$)TxtKitName""").Groups(1).Value & field
    End Function

    ''' <summary>Fills the entry line with a kit and one of its batches at the CSSD store, as the lists do.</summary>
    Public Function AddKit(ByVal kitCode As String, ByVal batchNo As String, ByVal qty As String) As String
        Dim b = New DepartmentIssueBLL().GetCSSDBatchDetailsForMedicine(kitCode, "CSSD").Select("ITC_BATCHNO='" & batchNo & "'")(0)
        Dim kit = New CssdBLL().GetCSSDProducts(kitCode).Rows(0)("ITC_DESC")
        Return Click("imgAdd", Entry("hidFootKitCode"), kitCode, Entry("TxtKitName"), kit, Entry("TxtQty"), qty, Entry("TxtBatchList"), batchNo,
                     Entry("hidBExpDate"), b("ITD_EXPDATE"), Entry("hidBQty"), b("ITN_QOH").ToString, Entry("hidBDocDt"), b("ITD_DOCDT"),
                     Entry("hidBDocType"), b("ITC_DOCTYPE"), Entry("hidBDocNo"), b("ITC_DOCNO"), Entry("hidBItcslno"), b("ITC_SLNO"))
    End Function

    ''' <summary>The messages the page shows through ShowError.</summary>
    Public Function Messages() As String()
        Return Regex.Matches(Page, "ShowError\('\w+','([^']*)'\)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray
    End Function

    ''' <summary>The values of a hidden field in each row of a grid.</summary>
    Public Function Column(ByVal hiddenId As String) As String()
        Return Regex.Matches(Page, "id=""RptKitDetails_ctl\d+_" & hiddenId & "_\d+"" type=""hidden"" value=""([^""]*)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray
    End Function
End Class
