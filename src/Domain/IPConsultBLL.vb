Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>IP consultations.</summary>
    Public Class IPConsultBLL

        ''' <summary>The IP consultation of that admission, patient and doctor on regDate's day; one with no OpnKey
        ''' when there is none.</summary>
        Public Function GetIPConsultation(ByVal ipNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal consultSlno As Object, ByVal fromTime As String, ByVal toTime As String, ByVal regDate As DateTime) As IPConsultDto
            Dim dt As DataTable = GetTable("SELECT opn_key FROM ip_consult WHERE ip_no = @ipNo AND pt_no = @ptNo AND do_code = @doCode AND CAST(ipc_date AS date) = @regDate",
                                           "ipNo", ipNo, "ptNo", ptNo, "doCode", doCode, "regDate", regDate.Date)
            Dim dto As New IPConsultDto()
            If dt.Rows.Count > 0 Then dto.OpnKey = dt.Rows(0)("opn_key").ToString()
            Return dto
        End Function

    End Class

End Namespace
