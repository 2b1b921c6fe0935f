Namespace Cylaza.Mediware.CAS.Domain
    Public Class DialysisBLL
        ''' <summary>Outlets of that code and type (C is a CSSD store); an empty argument leaves its filter out.</summary>
        Public Function GetOutlets(ByVal outletCode As String, ByVal outletType As String) As DataTable
            Return Fill("SELECT ou_code, ouc_desc, ouc_type FROM outlet WHERE (@code = '' OR ou_code = @code) AND (@type = '' OR ouc_type = @type) ORDER BY ouc_desc",
                        "code", If(outletCode, ""), "type", If(outletType, ""))
        End Function
    End Class
End Namespace
