Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>One department issue: the header (number, outlets, date, amount, user, hospital)
    ''' or one of its rows (kit, batch, stock document, quantity and rates).</summary>
    Public Class DepartmentIssueDto
        ''' <summary>
        ''' On the header, the issue number from GenerateIssueNo, for example CSSD/000042.
        ''' SaveDepartmentIssue stores every row under the header's IM_NO, not the row's.
        ''' </summary>
        Public Property IM_NO As String
        ''' <summary>
        ''' The From outlet, whose batch stock SaveDepartmentIssue lowers. Only the header's OU_CODE
        ''' is read there, and IMC_OUCODE is the To outlet that the issued-kit search joins to the
        ''' outlet table.
        ''' </summary>
        Public Property OU_CODE As String
        Public Property IMC_OUCODE As String
        Public Property IssueDate As Date
        Public Property IMN_AMOUNT As Double
        Public Property UserCode As String
        Public Property MultiHospitalCode As String
        Public Property IT_CODE As String
        Public Property ITC_BATCHNO As String
        ''' <summary>
        ''' The kit and batch, together with ITC_DOCNO, ITD_DOCDT, ITC_DOCTYPE and ITC_SLNO, must
        ''' match one batch_stock entry exactly. Otherwise the stock update touches no row and the
        ''' whole save rolls back.
        ''' </summary>
        Public Property ITC_DOCNO As String
        Public Property ITC_DOCTYPE As String
        Public Property ITC_SLNO As String
        Public Property ITD_DOCDT As Date
        Public Property ITD_EXPDATE As Date
        Public Property IDN_QTY As Double
        Public Property IDN_LOOSE As Integer
        Public Property IDN_QOH As Double
        Public Property IDN_AMOUNT As Double
        Public Property ITN_PRATE As Double
        Public Property ITN_MRP As Double
        Public Property ITN_ACTMRP As Double
        Public Property ITC_PURTYPE As String
        Public Property ITC_MRPTYPE As String
        Public Property ITN_STRIP As Integer
        Public Property ITN_PACK As Double
        Public Property OUC_STOCK As String
        Public Property MCC_STOCKABLE As String
        Public Property MCC_BATCHRQD As String
        Public Property SU_CODE As String
        Public Property TX_CODE As String
        Public Property TXN_SALPER As Double
    End Class
End Namespace
