Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>OP consultations.</summary>
    Public Class OpConsultBLL

        ''' <summary>The OP consultation of that visit, patient and doctor; one with no OpnKey when there is none.</summary>
        Public Function GetOpConsultation(ByVal vscSlno As String, ByVal ptNo As String, ByVal doCode As String, ByVal mode As String) As OpConsultDto
            Dim dt As DataTable = GetTable("SELECT opn_key FROM op_consult WHERE vsc_slno = @vscSlno AND pt_no = @ptNo AND do_code = @doCode",
                                           "vscSlno", vscSlno, "ptNo", ptNo, "doCode", doCode)
            Dim dto As New OpConsultDto()
            If dt.Rows.Count > 0 Then dto.OpnKey = dt.Rows(0)("opn_key").ToString()
            Return dto
        End Function

    End Class

End Namespace
