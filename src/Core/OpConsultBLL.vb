Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Looks up a visit's OP consultation key by visit number, patient and doctor.
    ''' </summary>
    Public Class OpConsultBLL

        ' The visit's OP consultation; its OpnKey is 0 when the visit has none.
        Public Function GetOpConsultation(ByVal VisitSlNo As String, ByVal PatientNo As String, ByVal DoctorCode As String, ByVal Flag As String) As OpConsultDto
            Dim Dto As New OpConsultDto
            Dim Dt As DataTable = Db.Query("SELECT opn_key FROM op_consultation WHERE opc_visitslno = @p0 AND ptc_ptno = @p1 AND doc_code = @p2", VisitSlNo, PatientNo, DoctorCode)
            ' When several rows match, the key of the first returned row is used. When none match,
            ' the default 0 stays, which tells Write to insert a consultation.
            If Dt.Rows.Count > 0 Then Dto.OpnKey = Dt.Rows(0)("opn_key")
            Return Dto
        End Function

    End Class

End Namespace
