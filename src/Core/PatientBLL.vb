Namespace Cylaza.Mediware.CAS.Core

    Public Class PatientBLL

        Public Function GetPatientById(ByVal PatientNo As String, ByVal Extra1 As String, ByVal Extra2 As String, ByVal Extra3 As String, ByVal Extra4 As String) As DataTable
            ' Returns the patient's number, name, sex and age in years, or an empty table when the
            ' number matches no row.
            Return Db.Query("SELECT ptc_ptno, ptc_ptname, ptc_sex, ptn_yearage FROM patient WHERE ptc_ptno = @p0", PatientNo)
        End Function

    End Class

End Namespace
