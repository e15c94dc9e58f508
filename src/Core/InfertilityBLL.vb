Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Reads and writes a visit's infertility record, keyed by the opn_key of its OP consultation,
    ''' with all 34 columns bound by name to the properties of InfertilityDto.
    ''' </summary>
    Public Class InfertilityBLL

        ' The record's columns, named as the members of InfertilityDto.
        Private Shared ReadOnly Fields() As String = {"IN_HUSNAME", "IN_HUSOCC", "IN_HUSEDU", "IN_HUSAGE", "IN_WIFENAME", "IN_WIFEOCC", "IN_WIFEEDU", "IN_WIFEAGE",
            "IN_LAP_DATE", "IN_LAP_UTRUS", "IN_LAP_UTRUSDATA", "IN_LAP_ROVARY", "IN_LAP_ROVARYDATA", "IN_LAP_LOVARY", "IN_LAP_LOVARYDATA",
            "IN_LAP_CYSTECTOMY", "IN_LAP_LOD", "IN_LAP_RTUBE", "IN_LAP_LTUBE", "IN_LAP_ADHESION", "IN_LAP_ENDOMETRIOSIS", "IFC_SURLSOTHER",
            "IN_HYS_CAVITY", "IN_HYS_CAVITYDATA", "IN_GALACTORHEA", "IN_HIRSUITISM", "IN_BAS_SCAN", "IN_BAS_UTRUS", "IN_BAS_UTRYSDATA",
            "IN_BAS_ROVARY", "IN_BAS_ROVARYDATA", "IN_BAS_LOVARY", "IN_BAS_LOVARYDATA", "IFC_SURBSOTHER"}

        Public Function GetInfertilityData(ByVal PtNo As String, ByVal VisitSlno As String, ByVal OpnKey As Integer, ByVal DoCode As String) As DataTable
            ' Rows are selected by opn_key, so the table is empty when the consultation has no
            ' infertility record yet.
            Return Db.Query("SELECT * FROM infertility WHERE opn_key = @p0", OpnKey)
        End Function

        Public Function GetObst_Data(ByVal PtNo As String, ByVal VisitSlno As String, ByVal OpnKey As Integer, ByVal DoCode As String) As DataTable
            ' Same lookup as GetInfertilityData, but against the infertility_obst table.
            Return Db.Query("SELECT * FROM infertility_obst WHERE opn_key = @p0", OpnKey)
        End Function

        ' Makes the visit's OP consultation when it has none, then its infertility record, in one transaction.
        Public Function Create(ByVal Dto As InfertilityDto, ByVal OpConsult As OpConsultDto, ByVal Obst As List(Of InfertilityObstDto), ByVal Semen As List(Of InfertilitySemenDto), ByVal Section As String) As Boolean
            ' Builds INSERT INTO infertility (opn_key, IN_HUSNAME, ..., IFC_SURBSOTHER) VALUES
            ' (@opn_key, @IN_HUSNAME, ...), which has 35 named parameters that Write fills under
            ' the same names.
            Return Write(Dto, OpConsult, "INSERT INTO infertility (opn_key, " & String.Join(", ", Fields) & ") VALUES (@opn_key, @" & String.Join(", @", Fields) & ")", True)
        End Function

        ' Writes the infertility record of the visit's OP consultation.
        Public Function Update(ByVal Dto As InfertilityDto, ByVal OpConsult As OpConsultDto, ByVal Obst As List(Of InfertilityObstDto), ByVal Semen As List(Of InfertilitySemenDto), ByVal Section As String) As Boolean
            ' Builds UPDATE infertility SET IN_HUSNAME = @IN_HUSNAME, ... WHERE opn_key =
            ' @opn_key, and passes IsNew False so no consultation is ever inserted on this path.
            Return Write(Dto, OpConsult, "UPDATE infertility SET " & String.Join(", ", Fields.Select(Function(F) F & " = @" & F)) & " WHERE opn_key = @opn_key", False)
        End Function

        ''' <summary>
        ''' Returns True only when the statement touched at least one row and the transaction
        ''' committed; any exception is logged and turned into False.
        ''' </summary>
        Private Function Write(ByVal Dto As InfertilityDto, ByVal OpConsult As OpConsultDto, ByVal Sql As String, ByVal IsNew As Boolean) As Boolean
            Try
                Using Con = Db.Open(), Tx = Con.BeginTransaction()
                    Dim OpnKey As Integer = OpConsult.OpnKey
                    ' A new record whose visit has no consultation yet (OpnKey 0) gets one first,
                    ' in the same transaction, so a later failure leaves neither row.
                    If IsNew AndAlso OpnKey = 0 Then
                        Using Cmd As New NpgsqlCommand("INSERT INTO op_consultation (ptc_ptno, opc_visitslno, doc_code, usr_code, opd_visitdate) VALUES (@p0, @p1, @p2, @p3, @p4) RETURNING opn_key", Con, Tx)
                            Cmd.Parameters.AddWithValue("p0", OpConsult.PatientNo)
                            Cmd.Parameters.AddWithValue("p1", OpConsult.VisitSlNo)
                            Cmd.Parameters.AddWithValue("p2", OpConsult.DoctorCode)
                            Cmd.Parameters.AddWithValue("p3", If(OpConsult.UserCode, DBNull.Value))
                            Cmd.Parameters.AddWithValue("p4", OpConsult.VisitDate)
                            ' RETURNING hands back the generated key, which is converted to
                            ' Integer and becomes the key of the infertility row.
                            OpnKey = Cmd.ExecuteScalar()
                        End Using
                    End If
                    Using Cmd As New NpgsqlCommand(Sql, Con, Tx)
                        Cmd.Parameters.AddWithValue("opn_key", OpnKey)
                        For Each F In Fields
                            ' Each column is read from the Dto property of the same name. Nothing,
                            ' including an empty IN_LAP_DATE, is stored as NULL.
                            Cmd.Parameters.AddWithValue(F, If(CallByName(Dto, F, CallType.Get), DBNull.Value))
                        Next
                        ' Leaving the Using block without Commit disposes the transaction, which
                        ' rolls back any consultation inserted above. An UPDATE that matched no
                        ' row also ends here.
                        If Cmd.ExecuteNonQuery() = 0 Then Return False
                    End Using
                    Tx.Commit()
                End Using
                Return True
            Catch Ex As Exception
                ' The method name and the exception text go to the log file, and the caller only
                ' sees False.
                Dim GenFun As New GenFunction
                GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & Ex.Message, Ex, "", "")
                Return False
            End Try
        End Function

    End Class

End Namespace
