Imports System.Configuration
Imports System.Text.RegularExpressions

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Patient master rules.</summary>
    Public Class PatientBLL

        ''' <summary>The typed patient number in its stored form: digits alone get the hospital's prefix and are
        ''' zero-padded to the stored width; anything else is upper-cased as typed.</summary>
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            If Regex.IsMatch(patientNo, "^[0-9]+$") Then
                Return ConfigurationManager.AppSettings("PatientNoPrefix") & patientNo.PadLeft(CInt(ConfigurationManager.AppSettings("PatientNoDigits")), "0"c)
            End If
            Return patientNo.ToUpperInvariant()
        End Function

    End Class

End Namespace
