Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ''' <summary>
        ''' Turns a patient ID as typed into the stored form of PT_NO: trimmed, upper case, and an all-digit ID padded
        ''' with leading zeros to its 10 characters.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            patientNo = patientNo.Trim().ToUpper()
            If patientNo <> "" AndAlso patientNo.All(AddressOf Char.IsDigit) Then
                patientNo = patientNo.PadLeft(10, "0"c)
            End If
            Return patientNo
        End Function
    End Class
End Namespace
