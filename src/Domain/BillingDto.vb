Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A bill. The bill search page only creates one.
    ''' </summary>
    Public Class BillingDto
    End Class
End Namespace
