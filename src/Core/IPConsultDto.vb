Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>An IP consultation.</summary>
    Public Class IPConsultDto
        ''' <summary>
        ''' The matched row's opn_key as text; Nothing when GetIPConsultation finds no row.
        ''' </summary>
        Public Property OpnKey As String
    End Class

End Namespace
