Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>A pharmacist's session on the running site (SITE_URL), as a browser keeps it.</summary>
Public Class Site
    ''' <summary>
    ''' The base address of the site under test; SITE_URL overrides the local default.
    ''' </summary>
    Public Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const Screen As String = "/Pharmacy/CPOEMedicines.aspx"
    ''' <summary>
    ''' The day string the screen fills into both date boxes on first load.
    ''' </summary>
    Public Shared ReadOnly Today As String = DateTime.Today.ToString("dd/MM/yyyy")
    Private ReadOnly _client As HttpClient

    Public Sub New(Optional ByVal signIn As Boolean = True)
        ' Redirects are off so tests see 302s; the handler's cookie container carries the session
        ' between requests.
        _client = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri(Url)}
        ' The stub sign-in sets the session values the screen reads: UserCode, HoCode, PHCode and
        ' PHCounter.
        If signIn Then Send(Post("/stubs/SignIn.aspx", "UserCode", "U1", "HoCode", "H01", "PHCode", "PH1", "PHCounter", "C1"))
    End Sub

    ''' <summary>
    ''' Takes name, value pairs; a repeated name keeps its last value, which is how Show's overrides
    ''' win.
    ''' </summary>
    Public Shared Function Post(ByVal path As String, ByVal ParamArray nameValues As String()) As HttpRequestMessage
        Dim fields As New Dictionary(Of String, String)
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            fields(nameValues(i)) = nameValues(i + 1)
        Next
        Return New HttpRequestMessage(HttpMethod.Post, path) With {.Content = New FormUrlEncodedContent(fields)}
    End Function

    Public Function Send(ByVal request As HttpRequestMessage) As HttpResponseMessage
        Return _client.SendAsync(request).Result
    End Function

    Public Function Open(Optional ByVal path As String = Screen) As String
        Return Send(New HttpRequestMessage(HttpMethod.Get, path)).Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>Opens the screen, then presses Show [Alt+H] with the given fields over the screen's own; the page that comes back.</summary>
    Public Function Show(ByVal ParamArray nameValues As String()) As String
        Dim page As String = Open()
        ' BtnShow's value is its caption, which makes the postback raise the click; all types are
        ' listed unless pttype is overridden.
        Dim fields As New List(Of String) From {"BtnShow", " Show [Alt+H] ", "pttype", "radAll"}
        ' Copies hidden state fields such as __VIEWSTATE and every txt box, so the postback
        ' carries the screen's own values.
        For Each m As Match In Regex.Matches(page, "<input[^>]* name=""(__\w+|txt\w+)""[^>]*>")
            fields.AddRange({m.Groups(1).Value, Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value})
        Next
        fields.AddRange(nameValues)
        Return Send(Post(Screen, fields.Select(Function(f) WebUtility.HtmlDecode(f)).ToArray())).Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The patient numbers of the listed orders, in order.</summary>
    Public Shared Function Patients(ByVal page As String) As String()
        ' Each listed row carries its patient number in a hidden hdfptno_ field.
        Return Regex.Matches(page, "hdfptno_\d+"" type=""hidden"" value=""([^""]*)""").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Class
