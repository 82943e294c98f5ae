Namespace Cylaza.Sysatro.CAS.Domain

    Public Class PatientBLL

        ' The patient number in the form that PT_NO stores it.
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            Return patientNo.ToUpperInvariant()
        End Function

    End Class

End Namespace
