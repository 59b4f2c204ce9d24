// The CPOE medicines screen in the browser.

// Date pickers on the date boxes; Page_Load has this run after each full and partial load.
function dateload() {
    $("#txtFrom, #txtTo").datepicker({ dateFormat: "dd/mm/yy" });
}

function CPOEMedSearch() {
    showDigitalBill();
    Sys.WebForms.PageRequestManager.getInstance().add_endRequest(showDigitalBill);
    // the rows come back through the UpdatePanel, so the clicks are bound by delegation
    $(document).on("click", ".btnclass img", function () { printBill(this); });
    $(document).on("click", "[id=btnEmailPresc]", function () {
        var row = rowOf(this);
        window.open("mailto:" + row.value("hdnPtcMail") + "?subject=" + encodeURIComponent(row.billText()));
    });
    $(document).on("click", "img.clsDigitalbills", function () {
        var row = rowOf(this);
        window.open("https://wa.me/" + row.value("hdnPtcMobil") + "?text=" + encodeURIComponent(row.billText()));
    });
}

// The email and WhatsApp buttons show only for a hospital that sends digital bills.
function showDigitalBill() {
    $(".clsDigitalbill").toggle($("#hdnDigitalPrint").val() == "Y");
}

// A row of the list: its hidden values and its cells.
function rowOf(element) {
    var tr = $(element).closest("tr");
    var row = {
        value: function (name) { return tr.find("input[id*=_" + name + "_]").val(); },
        cell: function (index) { return $.trim(tr.children("td").eq(index).text()); }
    };
    row.billText = function () { return "Bill No " + row.value("hdnBmcSlno") + " for " + row.cell(4) + " (" + row.cell(3) + ")"; };
    return row;
}

function printBill(button) {
    var row = rowOf(button);
    var paramData = { patType: row.value("hfpattype"), ipNo: row.value("hdfIpNo"), ptNo: row.value("hdfptno"),
        doCode: row.value("hdfDocode"), reqdate: row.value("hdfreqdate"), vscslno: row.value("hdfvscsno") };
    $.ajax({
        type: "POST", url: "CPOEMedicines.aspx/SelectOpnKey", contentType: "application/json; charset=utf-8",
        dataType: "json", data: JSON.stringify({ paramData: paramData }),
        success: function (response) {
            var opnKey = response.d && response.d.OpnKey;
            if (!opnKey) {
                $("#divMessage").text("No consultation was found for this bill.").show();
                return;
            }
            $("#divMessage").hide();
            $("#hdnOpnKey").val(opnKey);
            $("#hfVscslno").val(paramData.vscslno);
            $("#hfDocode").val(paramData.doCode);
            var lines = [["Bill No", row.value("hdnBmcSlno")], ["Date", row.cell(2)], ["Patient No", row.cell(3)],
                ["Patient", row.cell(4)], ["Doctor", row.cell(7)], ["OpnKey", opnKey]];
            var bill = window.open("", "_blank");
            bill.document.write("<html><head><title>Bill</title></head><body><h3>Medicine bill</h3><table id='bill'></table></body></html>");
            bill.document.close();
            $.each(lines, function (i, line) {
                $("<tr>").append($("<th>").text(line[0]), $("<td>").text(line[1])).appendTo(bill.document.getElementById("bill"));
            });
            bill.print();
        },
        error: function () {
            $("#divMessage").text("The bill could not be loaded.").show();
        }
    });
}
