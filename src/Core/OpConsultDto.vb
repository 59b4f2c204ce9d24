Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>An OP consultation.</summary>
    Public Class OpConsultDto
        ''' <summary>
        ''' The matched row's opn_key as text; Nothing when GetOpConsultation finds no row.
        ''' </summary>
        Public Property OpnKey As String
    End Class

End Namespace
