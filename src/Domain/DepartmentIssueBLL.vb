Imports Cylaza.Mediware.CAS.Core
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The page's issue path: it lists batches for the entry line, draws an issue number, then
    ''' writes the header, its rows and the stock change through the shared Db helpers.
    ''' </summary>
    Public Class DepartmentIssueBLL
        ''' <summary>The batches of the kit at the outlet with stock on hand, one row per stock entry.
        ''' Document and expiry dates come as dd/MM/yyyy text.</summary>
        Public Function GetCSSDBatchDetailsForMedicine(ByVal itCode As String, ByVal outletCode As String) As DataTable
            ' ORDER BY names batch_stock.itd_expdate so that the sort runs on the date column, not
            ' on the dd/MM/yyyy text alias of the same name, which would sort by day first.
            ' Callers parse the text dates back with dd/MM/yyyy before saving.
            Return Fill("SELECT ou_code, it_code, itc_batchno, itc_docno, to_char(itd_docdt, 'DD/MM/YYYY') AS itd_docdt, itc_doctype, itc_slno, " &
                        "itn_loose, itn_prate, itc_purtype, itn_mrp, itc_mrptype, itn_strip, su_code, itn_pack, tx_code, txn_salper, " &
                        "to_char(itd_expdate, 'DD/MM/YYYY') AS itd_expdate, itn_qoh FROM batch_stock " &
                        "WHERE it_code = @it AND ou_code = @ou AND itn_qoh > 0 ORDER BY batch_stock.itd_expdate, itc_batchno",
                        "it", itCode, "ou", outletCode)
        End Function

        ''' <summary>A new issue number of the outlet.</summary>
        Public Function GenerateIssueNo(ByVal outletCode As String) As String
            ' Builds the outlet code, a slash and the next issue_no_seq value padded to six
            ' digits: outlet CSSD with value 42 gives CSSD/000042. PostgreSQL sequence values are
            ' not handed out twice, even when a save later rolls back.
            Return Fill("SELECT @ou || '/' || lpad(nextval('issue_no_seq')::text, 6, '0')", "ou", outletCode).Rows(0)(0).ToString
        End Function

        ''' <summary>Stores the issue and its rows and lowers the batch stock of the From outlet, in one
        ''' transaction. False, with nothing stored, when a row asks more than its batch holds.</summary>
        Public Function SaveDepartmentIssue(ByVal header As DepartmentIssueDto, ByVal rows As List(Of DepartmentIssueDto)) As Boolean
            ' Every statement below runs on this one connection while its transaction is open, so
            ' Exec needs no transaction argument. If an exception escapes, disposing the
            ' uncommitted transaction rolls it back.
            Using con = Open(), tran = con.BeginTransaction()
                Exec(con, "INSERT INTO issue_master (im_no, ou_code, imc_oucode, imd_date, imn_amount, usc_code, ho_code) VALUES (@no, @ou, @to, @dt, @amt, @usr, @ho)",
                     "no", header.IM_NO, "ou", header.OU_CODE, "to", header.IMC_OUCODE, "dt", header.IssueDate, "amt", header.IMN_AMOUNT,
                     "usr", header.UserCode, "ho", header.MultiHospitalCode)
                ' Rows are numbered from 1 in list order as idn_slno, which is the order
                ' GetCSSDIssuedKit sorts rows within an issue.
                For i = 0 To rows.Count - 1
                    Dim r = rows(i)
                    ' The batch_stock key and the quantity are shared by the stock update and,
                    ' extended, by the detail insert.
                    Dim keys() As Object = {"ou", header.OU_CODE, "it", r.IT_CODE, "b", r.ITC_BATCHNO, "dno", r.ITC_DOCNO, "ddt", r.ITD_DOCDT,
                                            "dty", r.ITC_DOCTYPE, "sl", r.ITC_SLNO, "q", r.IDN_QTY}
                    ' The itn_qoh >= @q guard makes the update touch no row when the batch holds
                    ' less than asked, and a key that matches nothing does the same. For example,
                    ' qoh 5 and q 6 give 0 rows, which undoes the header and any earlier rows.
                    If Exec(con, "UPDATE batch_stock SET itn_qoh = itn_qoh - @q WHERE ou_code = @ou AND it_code = @it AND itc_batchno = @b AND itc_docno = @dno " &
                            "AND itd_docdt = @ddt AND itc_doctype = @dty AND itc_slno = @sl AND itn_qoh >= @q", keys) = 0 Then
                        tran.Rollback()
                        Return False
                    End If
                    ' The detail-only pairs are appended after the key pairs. Parameters bind by
                    ' name, so their order does not matter.
                    Exec(con, "INSERT INTO issue_detail (im_no, idn_slno, it_code, itc_batchno, itc_docno, itd_docdt, itc_doctype, itc_slno, itd_expdate, idn_qty, itn_mrp, idn_amount) " &
                         "VALUES (@no, @n, @it, @b, @dno, @ddt, @dty, @sl, @exp, @q, @mrp, @amt)",
                         keys.Concat({"no", header.IM_NO, "n", i + 1, "exp", r.ITD_EXPDATE, "mrp", r.ITN_MRP, "amt", r.IDN_AMOUNT}).ToArray)
                Next
                ' Reached only after every row has lowered its stock and been inserted.
                tran.Commit()
                Return True
            End Using
        End Function

        ''' <summary>
        ''' Returns the affected row count, which the stock check above tests against zero.
        ''' </summary>
        Private Function Exec(ByVal con As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd = Command(con, sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class
End Namespace
