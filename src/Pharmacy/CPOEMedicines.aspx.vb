Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services

Partial Class Pharmacy_CPOEMedicines
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Dim _billing As New BillingBLL()
    Dim _dt As New DataTable()
    Private _genFun As New GenFunction
    Dim oucode As String
    Dim mhCode As String
    Dim counterCode As String
    Dim userCode As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Comes first so a browser with no UserCode in the session is sent to the sign-in page
            ' before any session value is read.
            _genFun.CheckSession()
            ' Registered on every request, postbacks and UpdatePanel loads included, so the date
            ' pickers are attached again after each Show.
            _genFun.RunScript(Me, "dateload()", False)
            oucode = Session("PHCode")
            counterCode = Session("PHCounter")

            ' Only the first GET fills both dates with today and lists today's orders; postbacks
            ' keep the typed values, and only Show reloads the list.
            If Not IsPostBack Then
                txtFrom.Text = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                txtTo.Text = DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                GetData()
            End If

            Dim dtBillType As DataTable
            Dim obj As New BillingBLL()
            ' Looked up on every request from the session's HoCode; when the hospital has no row,
            ' hdnDigitalPrint keeps whatever value it already had.
            dtBillType = obj.GetAssameBillType(Session("HoCode"))
            If dtBillType.Rows.Count > 0 Then

                hdnDigitalPrint.Value = dtBillType.Rows(0)("MHC_DIGITALBILL").ToString()

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the filters from the controls, queries GetCPOEMedicineDetails and binds the repeater;
    ''' on any failure it logs, empties the list and alerts instead of rethrowing.
    ''' </summary>
    Public Sub GetData()
        Try
            Dim pharmacyObj As New PharmacyBLL()

            Dim fromDate As DateTime
            Dim toDate As DateTime

            If (txtFrom.Text = "") Then

                fromDate = DateTime.Today
            Else
                ' When parsing fails, TryParseExact leaves fromDate at DateTime.MinValue, so the
                ' list runs from the earliest date; a From typed as yyyy-MM-dd lists everything up
                ' to the To date.
                If (_genFun.ConvertToDate(txtFrom.Text, fromDate, "dd/MM/yyyy") = False) Then
                    fromDate = fromDate
                End If

            End If

            If (txtTo.Text = "") Then

                ' An empty To gives a one-day range, since GetCPOEMedicineDetails adds a day to
                ' toDate.
                toDate = fromDate
            Else
                If (_genFun.ConvertToDate(txtTo.Text, toDate, "dd/MM/yyyy") = False) Then
                    ' If both dates fail to parse, the range is the one day at DateTime.MinValue
                    ' and the list is empty.
                    toDate = fromDate

                End If

            End If

            If txtPatientNo.Value.Trim.Length > 0 Then
                Dim patientMasterObj As New Cylaza.Mediware.CAS.Domain.PatientBLL
                ' Written back to the box so the page shows the stored form; the tests expect 12
                ' to become PT000012 and pt000345 to become PT000345.
                txtPatientNo.Value = patientMasterObj.PatientNumberConvert(txtPatientNo.Value.Trim)

            End If

            Dim hptype As String = ""
            If radOp.Checked = True Then
                hptype = "OP"
            ElseIf radIp.Checked = True Then
                hptype = "IP"
            ElseIf radDS.Checked = True Then
                hptype = "DS"
            Else
                hptype = "ALL"
            End If
            Dim NeedSlip As String = ""
            ' Request checks the query string as well as the form, so ?NSReq=Y filters by the
            ' flag; absent or empty means no need-slip filter.
            If Len(Request("NSReq")) > 0 Then

                NeedSlip = Request("NSReq")

            End If
            hdnType.Value = hptype
            ' An empty trimmed name, number or doctor turns that filter off in the query.
            _dt = pharmacyObj.GetCPOEMedicineDetails(txtPatientName.Value.Trim(), txtPatientNo.Value.Trim(), txtDoctor.Value.Trim(), fromDate, toDate, hptype, NeedSlip)

            rptCPEOMedSearch.DataSource = _dt
            rptCPEOMedSearch.DataBind()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Binding Nothing clears rows left from an earlier search.
            rptCPEOMedSearch.DataSource = Nothing
            rptCPEOMedSearch.DataBind()
            _genFun.RunScript(Me, "alert('The orders could not be loaded.')", False)
        End Try
    End Sub

    Protected Sub BtnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnShow.Click
        Try

            GetData()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#Region "SelectOpnKey"
    ''' <summary>
    ''' A page method: script posts {"paramData":{...}} as JSON and gets the dictionary back wrapped
    ''' in d; it makes no session check, and ScreenTests calls it signed out.
    ''' </summary>
    <WebMethod()>
    Public Shared Function SelectOpnKey(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)

        Dim reportData As New Dictionary(Of String, String)()

        Dim _gen As New GenFunction()
        Try
            Dim OpRegDto As New OpConsultDto()
            Dim IPRegDto As New IPConsultDto()
            Dim opBLL As New OpConsultBLL()
            Dim ipBLL As New IPConsultBLL()
            Dim RegDate As System.DateTime
            ' IP looks up by admission and the reqdate day; any other type, OP and DS alike, looks
            ' up by visit serial.
            If (paramData.Item("patType") = "IP") Then
                ' A reqdate not in dd/MM/yyyy leaves RegDate at DateTime.MinValue, and that day is
                ' searched.
                _gen.ConvertToDate(paramData.Item("reqdate"), RegDate, "dd/MM/yyyy")
                IPRegDto = ipBLL.GetIPConsultation(paramData.Item("ipNo"), paramData.Item("ptNo"), paramData.Item("doCode"), Nothing, "", "", RegDate)
            Else
                OpRegDto = opBLL.GetOpConsultation(paramData.Item("vscslno"), paramData.Item("ptNo"), paramData.Item("doCode"), "N")
            End If
            If (paramData.Item("patType") = "IP") Then
                ' A missing consultation leaves OpnKey Nothing, which reaches the client as null.
                reportData.Add("OpnKey", IPRegDto.OpnKey)
            Else
                reportData.Add("OpnKey", OpRegDto.OpnKey)
            End If

            Return reportData
        Catch ex As Exception
            _gen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Rethrown after logging, so a missing key in paramData or a query error reaches the
            ' caller as a failed request.
            Throw
        End Try


    End Function
#End Region

End Class
