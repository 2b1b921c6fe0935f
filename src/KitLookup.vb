Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Web.SessionState
Imports Cylaza.Mediware.CAS.Domain

''' <summary>Answers the lists of the Kit Issue page with JSON, narrowed by ?term: the outlets other than
''' the signed-in From outlet (?list=outlet), the kits (?list=kit) and the batches of a kit held at the
''' From outlet (?list=batch&amp;kit=...).</summary>
Public Class KitLookup
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            ' Reuse is possible because ProcessRequest keeps all its values in locals.
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        ' A missing term becomes empty, and IndexOf of an empty string is 0, so an empty term
        ' keeps every row.
        Dim term As String = If(context.Request("term"), "").Trim
        ' Without OutletCode in the session no outlet is left out, and batches are sought at
        ' outlet code "".
        Dim fromOutlet As String = If(context.Session("OutletCode"), "").ToString
        Dim items As New List(Of Dictionary(Of String, Object))
        ' An unknown or missing list value answers an empty JSON array.
        Select Case context.Request("list")
            Case "outlet"
                ' The term is matched here against description and code together. For example,
                ' "care" finds "Intensive Care Unit ICU".
                For Each r As DataRow In New DialysisBLL().GetOutlets("", "").Rows
                    If r("OU_CODE") <> fromOutlet AndAlso (r("OUC_DESC") & " " & r("OU_CODE")).IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        items.Add(New Dictionary(Of String, Object) From {{"label", r("OUC_DESC")}, {"code", r("OU_CODE")}})
                    End If
                Next
            Case "kit"
                ' For kits the term is passed to the ILIKE filter of GetCSSDProducts instead of
                ' being matched here.
                For Each r As DataRow In New CssdBLL().GetCSSDProducts(term).Rows
                    items.Add(New Dictionary(Of String, Object) From {{"label", r("ITC_DESC")}, {"code", r("IT_CODE")}})
                Next
            Case "batch"
                ' Only batches with stock on hand at the From outlet come back. The extra fields
                ' let the page's script fill the entry line's hidden fields.
                For Each r As DataRow In New DepartmentIssueBLL().GetCSSDBatchDetailsForMedicine(If(context.Request("kit"), ""), fromOutlet).Rows
                    If r("ITC_BATCHNO").IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        ' The label reads, for example, "DB102  Exp 01/01/2030  Qty 5", while
                        ' value carries the batch number alone.
                        items.Add(New Dictionary(Of String, Object) From {
                            {"label", r("ITC_BATCHNO") & "  Exp " & r("ITD_EXPDATE") & "  Qty " & r("ITN_QOH")}, {"value", r("ITC_BATCHNO")},
                            {"expiry", r("ITD_EXPDATE")}, {"qty", r("ITN_QOH")}, {"docDate", r("ITD_DOCDT")}, {"docType", r("ITC_DOCTYPE")},
                            {"docNo", r("ITC_DOCNO")}, {"slno", r("ITC_SLNO")}})
                    End If
                Next
        End Select
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(items))
    End Sub
End Class
