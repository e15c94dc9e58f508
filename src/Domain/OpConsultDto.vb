Namespace Cylaza.Mediware.CAS.Domain

    Public Class OpConsultDto
        ''' <summary>
        ''' 0 means the visit has no consultation yet, and Create then inserts one.
        ''' </summary>
        Public Property OpnKey As Integer
        Public Property PatientNo As String
        ''' <summary>
        ''' Nothing is stored as NULL in usr_code.
        ''' </summary>
        Public Property UserCode As String
        Public Property VisitSlNo As String
        Public Property DoctorCode As String
        Public Property VisitDate As DateTime
    End Class

End Namespace
