Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        ''' <summary>
        ''' The hospital's settings row.
        ''' </summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            ' Rows(0) takes the row of the lowest mh_code, so with several hospitals the first
            ' one's image path is returned. An empty table makes Rows(0) throw.
            Dim row As DataRow = DataAccess.GetDataTable("select hs_webimagepath from hospitalsettings order by mh_code").Rows(0)
            Return New HospitalSettingsDto With {.WebImagePath = row("hs_webimagepath").ToString()}
        End Function
    End Class
End Namespace
