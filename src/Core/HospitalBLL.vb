Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Returns one item per hospital row, in mh_code order, so the first item belongs to the lowest
    ''' code. Only mh_decimal is read, and the other DTO properties keep their defaults.
    ''' </summary>
    Public Class HospitalBLL
        ''' <summary>
        ''' The hospitals, in code order.
        ''' </summary>
        Public Function Retrieve(ByVal criteria As Criteria) As List(Of HospitalDto)
            Dim list As New List(Of HospitalDto)
            For Each row As DataRow In DataAccess.GetDataTable("select mh_decimal from hospitalmast order by mh_code").Rows
                list.Add(New HospitalDto With {.HospitalDecimal = Convert.ToInt32(row("mh_decimal"))})
            Next
            Return list
        End Function
    End Class
End Namespace
