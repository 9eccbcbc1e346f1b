Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Selection criteria for a BLL's Retrieve. The page passes a blank one, which selects every row.
    ''' </summary>
    Public Class Criteria
    End Class
End Namespace
