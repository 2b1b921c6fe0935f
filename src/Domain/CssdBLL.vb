Namespace Cylaza.Mediware.CAS.Domain
    Public Class CssdBLL
        ''' <summary>The CSSD kits; a filter narrows them by code or name.</summary>
        Public Function GetCSSDProducts(ByVal filter As String) As DataTable
            Return Fill("SELECT it_code, itc_desc, mcc_stockable, mcc_batchrqd FROM kit WHERE it_code ILIKE @f OR itc_desc ILIKE @f ORDER BY itc_desc",
                        "f", "%" & filter & "%")
        End Function

        ''' <summary>The issued kit rows that the criteria (SQL over the alias D) select.</summary>
        Public Function GetCSSDIssuedKit(ByVal criteria As String) As DataTable
            Return Fill("SELECT D.IM_NO, O.OUC_DESC, D.IMD_DATE, K.ITC_DESC, D.ITD_EXPDATE, D.IDN_QTY, D.ITC_BATCHNO FROM " &
                        "(SELECT M.IM_NO, M.OU_CODE, M.IMC_OUCODE, M.IMD_DATE, I.IT_CODE, I.ITC_BATCHNO, I.ITD_EXPDATE, I.IDN_QTY, I.IDN_SLNO " &
                        "FROM issue_master M JOIN issue_detail I ON I.IM_NO = M.IM_NO) D " &
                        "JOIN outlet O ON O.OU_CODE = D.IMC_OUCODE JOIN kit K ON K.IT_CODE = D.IT_CODE WHERE " & criteria &
                        " ORDER BY D.IMD_DATE DESC, D.IM_NO DESC, D.IDN_SLNO")
        End Function
    End Class
End Namespace
