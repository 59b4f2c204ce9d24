<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="CPOEMedicines.aspx.vb" Inherits="Pharmacy_CPOEMedicines" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
   <title >Patient wise bill search</title>
    <script type="text/javascript" src="../jqueryui/js/jquery-1.9.0.js"></script>
    <script type="text/javascript" src="../jqueryui/js/jquery-ui-1.10.5.js"></script>
     <link href="../CSS/EMRStyle.css" rel="stylesheet" type="text/css" />
    <script src="../jqueryui/js/date.js" type="text/javascript"></script>
    <script src="../jqueryui/js/commonScript.js" type="text/javascript"></script>
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <script language="Javascript" type="text/javascript" src="../Resx/CPOEMedicine.js?v1.12"> </script>
       <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
        <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
   
   <script language="javascript" type="text/javascript">

       $(document).ready(function () {
           CPOEMedSearch();
       });
   </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="divLoadMessage" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus">
                Processing.. Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <div id="divMessage" class="divNormalMessage" style="display: none">
    </div>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <input runat="server" type="hidden" id="hidOpnKey" />
            <input runat="server" type="hidden" id="hidMode" />
                <input runat="server" type="hidden" id="hdnDigitalPrint" />
            <!--Search Div-->
            <div class="theight" style="width: 100%">
                <div class="content" style="width: 100%">
          
                    <!-- Header Starts -->
                    <div class="Submenu">
                        <div id="Header">
                            <div class="SubmenuItem">
                                <a id="lnkForm" title="CPOE Medicines" />
                                Medicines
                            </div>
                        </div>
                    </div>
                    <div class="respiratorybodyContent">
                        <div id="Div7" class="RPSearchcriteriaHeader">
                            <span style="float: left; margin-left: 5px;"></span>
                        </div>
                
                        <div class="clsSpanmargin" style="float: ; margin-left: 1%; margin-top: 1%">
                         <span id="Span3" style="" class="UserName">Date Between</span> <asp:TextBox ID="txtFrom" runat="server" Style="width: 6%;" TabIndex="1"></asp:TextBox>&nbsp&nbsp To
                        <asp:TextBox ID="txtTo" runat="server" Style="width: 6%;;" TabIndex="2"></asp:TextBox>
                            <span id="Span5" runat="server" class="UserName" style="cursor: default; margin-left: 4px;
                                                        padding-right: 15;">Name</span>
                                    <input id="txtPatientName" style="width: 15%; margin-left: 5px;" type="text" name="txtPatientName"
                                        tabindex="2" runat="server" />
                             <span id="Span4" runat="server" class="UserName" style="cursor: default; margin-left: 4px;
                                                        padding-right: 15px;">Patient No</span>
                                    <input id="txtPatientNo" style="width: 8%; margin-left: 5px;" type="text" name="txtPatientNo"
                                        tabindex="2" runat="server" />
                             <span id="Span1" runat="server" class="UserName" style="cursor: default; margin-left: 4px;
                                                        padding-right: 15px;">Doctor</span>
                                    <input id="txtDoctor" style="width: 15%; margin-left: 5px;" type="text" name="txtPatientName"
                                        tabindex="2" runat="server" />
                                    <span class="Spacer"></span>
                                    <input id="hfDoctor" runat="server" type="hidden" />
                             <div id="Span2" style="float:right;margin-top: 2px;width: 22%;">
                                                        <input runat="server" id="radOp" class="radtype"  type="radio" name="pttype"
                                                             />OP
                                                        <input runat="server" class="radtype" type="radio" name="pttype"
                                                             id="radIp" />IP
                                                        <input runat="server" class="radtype"  type="radio" name="pttype"
                                                            id="radDS" />Discharge
                                                        <input runat="server" class="radtype" type="radio" name="pttype"
                                                             id="radAll" checked/>ALL  
                                                          &nbsp;&nbsp;
                             <asp:Button ID="BtnShow" accessKey="h" CssClass="NewButton" Text=" Show [Alt+H] "
                    Style="text-align: left;margin-left: 0%;margin-top: -6px;" runat="server" /> 
                                                    </div>   
                        </div>
                    </div>
                  
                    <div class="respiratorybodyContent" style="margin-top: 1%">
                         <div id="Div1" class="RPSearchcriteriaHeader">
                            <span style="float: left; margin-left: 5px;">Bills</span>
                            </div>
                    
                          <div id="Div2" class="bodyContent clsrepeatdiv clsrepeatloading">
                            <asp:Repeater ID="rptCPEOMedSearch" runat="server">
                                <HeaderTemplate>
                                    <table id="tblCPOEMed" style="width: 100%;">
                                        <tr>
                                            <th>Sl No</th><th>Type</th><th>Date</th><th>Patient No</th><th>Name</th><th>Gender</th><th>Age</th><th>Doctor</th><th>Print</th><th class="clsDigitalbill">Send</th>
                                        </tr>
                                </HeaderTemplate>
                                <ItemTemplate>
                                    
                                            <tr>
                                                <td id="tdslno" style="width: 3%;">
                                                    <%# Convert.ToString(Container.ItemIndex + 1)%>
                                                </td>
                                                <td style="width: 5%;">
                                                    <%#Container.DataItem("pattype")%>
                                                    <input type="hidden" id="hdfdrsno" value='<%# Convert.tostring(Container.Dataitem("DR_SLNO"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdfvscsno" value='<%# Convert.tostring(Container.Dataitem("VSC_SLNO"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdfDocode" value='<%# Convert.tostring(Container.Dataitem("DO_CODE"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdfptno" value='<%# Convert.tostring(Container.Dataitem("PT_NO"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hfpattype" value='<%# Convert.tostring(Container.Dataitem("pattype"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdfIpNo" value='<%# Convert.tostring(Container.Dataitem("IP_NO"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdfreqdate" value='<%# new GenFunction().GetDateString(Container.Dataitem("reqdate"),"dd/MM/yyyy")%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdnBmcSlno" value='<%# Convert.tostring(Container.Dataitem("BMC_SLNO"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdnPtcMobil" value='<%# Convert.tostring(Container.Dataitem("ptc_mobile"))%>'
                                                        runat="server" />
                                                    <input type="hidden" id="hdnPtcMail" value='<%# Convert.tostring(Container.Dataitem("PTC_EMAIL"))%>'
                                                        runat="server" />
                                                </td>
                                                <td style="width: 12%;">
                                                    <%#new GenFunction().GetDateString(Container.DataItem("reqdate"),"dd/MM/yyyy hh:mm:ss tt")%>
                                                </td>
                                                <td style="width: 10%;">
                                                    <%#Container.DataItem("pt_no")%>
                                                </td>
                                                <td style="width: 30%;white-space:normal;word-break:break:word;">
                                                    <%#Container.DataItem("ptc_ptname")%>
                                                </td>
                                                <td style="width: 10%;">
                                                    <%# Container.DataItem("gender")%>
                                                </td>
                                                <td style="width: 5%;">
                                                        <%#Container.DataItem("Age")%>
                                                </td>
                                                <td style="width: 18%;">
                                                    <%#Container.DataItem("DOC_NAME")%>
                                                </td>
                                                <td class="btnclass " style="width: 3%;">
                                                    <img id="btnPrint" src="../img/print.png" cssclass="btnclass" alt="" title="Print Bill" />  
                                                </td>
                                                 <td class="clsDigitalbill " style="width: 4%;">                                                                         
                                                      <img id="btnEmailPresc" src="../img/email-icon.png" alt="" style="margin-bottom: 0px; width: 19px;vertical-align: middle;" title="Email"/><span class="clsDigitalbills">/<img src="../img/whatsapp.png" alt="" style="width: 18px;" class="clsDigitalbills" title="Whatsapp" /></span></button>
                                                </td>
                                            </tr>
                                        
                                </ItemTemplate>
                                <FooterTemplate>
                                    </table>
                                </FooterTemplate>
                            </asp:Repeater>
                            </div>
                            </div>
        </div>
    </div>
            <input type="hidden" id="hdnOpnKey" runat="server" />
            <input type="hidden" id="hfVscslno" runat="server" />
            <input type="hidden" id="hfDocode" runat="server" />
            <input type="hidden" id="hdnType" runat="server" />
        </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="BtnShow" EventName="Click" />
        </Triggers>
    </asp:UpdatePanel>
    </form>
</body>
</html>
