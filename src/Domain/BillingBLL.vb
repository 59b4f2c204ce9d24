Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Billing rules.</summary>
    Public Class BillingBLL

        ''' <summary>The hospital's row, with its bill settings such as MHC_DIGITALBILL.</summary>
        Public Function GetAssameBillType(ByVal hoCode As String) As DataTable
            Return GetTable("SELECT * FROM hospital WHERE mhc_code = @hoCode", "hoCode", hoCode)
        End Function

    End Class

End Namespace
