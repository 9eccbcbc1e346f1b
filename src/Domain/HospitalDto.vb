Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One row of the hospital table.
    ''' </summary>
    Public Class HospitalDto
        ''' <summary>Decimal places shown for amounts.</summary>
        Public Property HospitalDecimal As Integer
    End Class
End Namespace
