Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Pharmacy rules.</summary>
    Public Class PharmacyBLL

        ''' <summary>The doctors' medicine orders (CPOE) of the days fromDate to toDate, by date. Name and doctor match
        ''' as a part, patient no exactly, each when given; patType is OP, IP, DS or ALL; needSlip, when given,
        ''' matches the order's need-slip flag.</summary>
        Public Function GetCPOEMedicineDetails(ByVal patientName As String, ByVal patientNo As String, ByVal doctor As String, ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal patType As String, ByVal needSlip As String) As DataTable
            Dim sql As String = "SELECT o.pattype, o.dr_slno, o.vsc_slno, o.do_code, o.pt_no, o.ip_no, o.reqdate, o.bmc_slno," &
                " p.ptc_mobile, p.ptc_email, p.ptc_ptname, p.ptc_gender AS gender," &
                " CAST(date_part('year', age(o.reqdate, p.ptc_dob)) AS integer) AS age, d.doc_name" &
                " FROM cpoe_order o JOIN patient p ON p.pt_no = o.pt_no JOIN doctor d ON d.do_code = o.do_code" &
                " WHERE o.reqdate >= @fromDate AND o.reqdate < @toDate" &
                " AND (@patientName = '' OR strpos(lower(p.ptc_ptname), lower(@patientName)) > 0)" &
                " AND (@patientNo = '' OR o.pt_no = @patientNo)" &
                " AND (@doctor = '' OR strpos(lower(d.doc_name), lower(@doctor)) > 0)" &
                " AND (@patType = 'ALL' OR o.pattype = @patType)" &
                " AND (@needSlip = '' OR o.need_slip = @needSlip)" &
                " ORDER BY o.reqdate, o.dr_slno"
            Return GetTable(sql, "fromDate", fromDate.Date, "toDate", toDate.Date.AddDays(1), "patientName", patientName,
                            "patientNo", patientNo, "doctor", doctor, "patType", patType, "needSlip", needSlip)
        End Function

    End Class

End Namespace
