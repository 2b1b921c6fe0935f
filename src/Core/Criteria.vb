Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Named search criteria.</summary>
    Public Class Criteria
        Inherits Dictionary(Of String, Object)
    End Class
End Namespace
