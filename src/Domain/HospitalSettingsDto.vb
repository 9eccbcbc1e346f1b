Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The hospital's settings row.
    ''' </summary>
    Public Class HospitalSettingsDto
        ''' <summary>Base path of the images the web pages show, such as patient photos.</summary>
        Public Property WebImagePath As String
    End Class
End Namespace
