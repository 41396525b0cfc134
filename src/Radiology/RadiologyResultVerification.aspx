<%@ Page Title="" Language="VB" MasterPageFile="~/Radiology/RadiologyMaster.master"
    AutoEventWireup="false" CodeBehind="RadiologyResultVerification.aspx.vb" Inherits="Radiology_ResultVerification" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="Server">
    <!--  Bootstrap -->
    <link href="../NuCode/bootstrap.css" rel="stylesheet" />
    <script type="text/javascript" src="../NuCode/bootstrap.min.js"></script>
    <script src="Scripts/RadiologyResultVerification.js?v=3" type="text/javascript"></script>
    <link href="Styles/RadiologyResultVerification.css?v=12" rel="stylesheet" type="text/css" />
    <link href="Styles/RadiologyResultEntry.css?v=12" rel="stylesheet" type="text/css" />
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="ContentPlaceHolder1" runat="Server">
    <asp:UpdateProgress ID="UpdateProgress1" runat="server" AssociatedUpdatePanelID="UpdHome">
        <ProgressTemplate>
            <div style="width: 18%; top: 10%; left: 34%;" class="divNormalMessage">
                Processing.. Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdHome" runat="server">
        <ContentTemplate>
            <div id="divLoadStatus" class="divLoadStatus" style="display: none;">
                Refreshing....</div>
            <input type="button" id="BtnLoadHome" runat="server" value="devon" class="NewButton"
                style="display: none;" />
            <div id="DivResultEntry" runat="server" style="position: absolute; top: 65px; left: 22%; width: 39%;">
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 30px; font-weight: bold; color: black;">From</span>
                <input type="text" id="txtFdate" runat="server" name="txtFDate" style="width: 70px;
                    margin-left: 5px;" tabindex="1" class="" autocomplete="off" />
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 30px; font-weight: bold; color: black;">To</span>
                <input type="text" id="txtTdate" runat="server" name="txtTDate" style="width: 70px;
                    margin-left: 5px;" tabindex="2" class="" autocomplete="off" />
                <input type="button" id="btnshow" runat="server" class="NewButton" value="Show" />
            </div>
            <input type="hidden" runat="server" id="hidLabBackDays" />
            <div style="margin-top: 2px; background: #fff; height: 30px; border: 1px; border-radius: 3px;
                box-shadow: none; text-align: right; position: relative;">
                    <select id="cmbWiseSelection" runat="server" class="Search" style="width: 12%;">
                        <option value="BW">Bill# Wise [Alt+1]</option>
                        <option value="PW">Patient ID Wise [Alt+2]</option>
                        <option value="WW">Work Order [Alt+3]</option>
                    </select>
                    <input type="text" id="txtID" runat="server" class="Search" onblur="GetBillNumber(this);"
                        style="width: 14%;" placeholder="Bill #" />
                    <select id="cmbType" runat="server" class="Search" style="width: 15%;">
                        <option value="">--Type--</option>
                        <option value="C">Cash</option>
                        <option value="M">Complimentary</option>
                        <option value="R">Credit</option>
                        <option value="I">Inpatient</option>
                        <option value="O">OP-Credit</option>
                    </select>
                    <select id="cmbOPIP" runat="server" class="Search" style="width: 10%;">
                        <option value="AL">--ALL--</option>
                        <option value="OP">OP</option>
                        <option value="IP">IP</option>
                    </select>
                    <input type="text" id="txtDoctor" runat="server" class="AdvContent Search" placeholder="Radiologist"
                        style="margin-left: -1px;" />
                    <asp:DropDownList ID="CmbCategory" runat="server">
                    </asp:DropDownList>
                    <img id="imgAdvSearch" src="../img/ArrowDown.png" style="top: 4px;" alt="Advance Search"
                        class="NewButton" title="Advance Search" />
                    <asp:Image CssClass="NewButton" Style="top: 4px;" ImageUrl="~/img/search.png" ID="btnSearch"
                        runat="server" AccessKey="R" ToolTip="Search [Alt+R]" />
                        <div id="divNurseStationSel" runat="server" class="LGShadow  divNurseStationSel" style="left: 9px; display: none; width: 100%;">
                            </div>
                            <input runat="server" id="BTNprocessSearch" style="display: none;" type="button"
                                value="button" />
                            <input type="hidden" runat="server" id="hdnNSCode" />
                            <input type="text" id="txtPatName" runat="server" class="AdvContent Search" style="margin-left: 0px;"
                                placeholder="Pat Name" />
                            <input type="text" id="txtTestName" runat="server" class="AdvContent Search" placeholder="Test Name" />
            </div>
            <div id="DivRepeater" runat="server" style="box-sizing:border-box;margin-top:2px;" class="LGBorder" >
                    <asp:Repeater ID="RptResultVerificationDetails" runat="server">
                       
                        <HeaderTemplate>
                            <table id="tblResultVerification" class="table table-condensed" style="width: 100%;">
                                <thead>
                                    <tr>
                                        <th>#</th><th>Patient ID</th><th>Patient Name</th><th>Bill #</th><th>Bill Date</th>
                                        <th class="OrdrActnce">Work Order</th><th>Test Name</th><th>Radiologist</th><th></th><th></th>
                                        <th>Verify</th><th>PACS</th>
                                    </tr>
                                </thead>
                        </HeaderTemplate>
                        <ItemTemplate>
                            <tr>
                                <td style="text-align:center">
                                    <%#Container.ItemIndex + 1%>
                                    <input id="hidSlno" runat="server" type="hidden" value='<%#Container.ItemIndex + 1%>' />
                                </td>
                                <td>
                                    <%#Container.DataItem("PT_NO")%>
                                    <input id="hidPtno" runat="server" type="hidden" value='<%#Container.DataItem("PT_NO")%>' />
                                </td>
                                <td class="tdLimit75"  title=' <%#Container.DataItem("PTC_NAME")%>'>
                                    <%#Container.DataItem("PTC_NAME")%>
                                    
                                </td>
                                <td>
                                    <%#Container.DataItem("bm_no")%>
                                </td>
                                <td class="tdLimit75" title='<%#CDate(Container.DataItem("bmd_date")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)%>'>
                                    <%#CDate(Container.DataItem("bmd_date")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)%>
                                </td>
                                <td class="OrdrActnce" >
                                    <%#Container.DataItem("bdc_radorderno")%>
                                </td>
                                <td class="tdLimit100" title='<%#Container.DataItem("pdc_desc")%>'>
                                    <%#Container.DataItem("pdc_desc")%>
                                    <div style='<%#If(IsDBNull(Container.DataItem("PRODESC")), "display:none;", "display:block;font-size: 91%;")%>'>
                                        - &nbsp;<%#TrimData(Container.DataItem("PRODESC"))%></div>
                                    <input type="hidden" id="hdnProDesc" runat="server" value='<%#Container.DataItem("PRODESC")%>' />
                                    <input type="hidden" id="hdnTechInstns" runat="server" value='<%#Container.DataItem("TECHINSTNS")%>' />
                                </td>
                                <td class="tdLimit75" title='<%#Container.DataItem("Doc_Name")%>'>
                                    <%#Container.DataItem("Doc_Name")%>
                                </td>
                                <td>
                                    <div style="border:none;float:left;margin-right:5px">
                                    <img src='../img/TreatmentSum.png' id="btnTrSummary" alt="Treatment Summary" class='NewButton PToolClick' title='Treatment Summary' data-ptno='<%#Container.DataItem("PT_NO")%>' style="margin-top: 2px;display: inline;" /></div>
                                    <%#If(Container.DataItem("TSC_URGENT") = "Y", "<div class='Legend LGShadow Priority HPSUM Type' title='High Priority Requests'><b>HP</b></div>", "")%>
                                    <%#If(Container.DataItem("PTC_PTTYPE") = "VV", "<img src='../Img/vvip.png' style='float:right;margin-top: 5px;' alt='VVIP' title='VVIP' />", If(Container.DataItem("PTC_PTTYPE") = "VI", "<img src='../Img/vip.png' style='float:right;margin-top: 5px;' alt='VIP' title='VIP' />", ""))%>
                                    <%#If(Container.DataItem("bmc_ipopind") = "OP", "<div id='DivOP' class='OP Legend LGShadow'>OP</div>", "<div id='DivIP' class='IP Legend LGShadow'>IP</div>")%>
                                    <%#If(Container.DataItem("SRC_PRILIMINARY") = "Y", "<div id='DivPV' class='OP Legend LGShadow' style='background:#F5CD32; margin-left:2px;'>PV</div>", "")%>
                                    <%#If(Container.DataItem("BMC_ER") = "N", "", "<img src='../Img/Emergency.png' title='Mark as Emergency' >")%>
                                    <%#If(Container.DataItem("BMC_MLC") = "Y", "<img src='../Img/MLC.png' style='margin-top: 5px;' alt='MLC' title='MLC' />", "")%>
                                    <input type="hidden" id="hinPdCode" runat="server" value='<%#Container.DataItem("pd_code")%>' />
                                    <input type="hidden" id="hidBmNo" runat="server" value='<%#Container.DataItem("bm_no")%>' />
                                    <input type="hidden" id="hidBmcSlno" runat="server" value='<%#Container.DataItem("bmc_slno")%>' />
                                    <input type="hidden" id="hidScanNo" runat="server" value='<%#Container.DataItem("scan_no")%>' />
                                    <%#If(Container.DataItem("SCAN_CHECKED") = "P", "<div title='Provisional Result' class='Provisionalindication'>P</div>", "")%>
                                    <%#If(Container.DataItem("InfectStatus") = "VL", "<img id='imgalert' class='Vulnerable'  src='../img/Diseases.png' alt='alert img' width='16px'>", "")%>
                                    <%#If(Container.DataItem("InfectStatus") = "CN", "<img id='imgalert' class='Vulnerable Contagious' src='../img/Diseases.png' alt='alert img' width='16px'>", "")%>
                                    <div id="DivInsured" style='<%#If(Container.DataItem("insured") = "Y", "display:inline;cursor: pointer;margin-top: 7px;margin-right: 2px;", "display:none;cursor: pointer")%>'>
                                        <img src='../Img/umbrella.png' id="imgInsured" alt="Treatment Summary" class='PToolClick' title='Insured' />
                                    </div>
                                    <%#If(Container.DataItem("bmc_donor") = "Y", "<img style='background-color: rgba(4, 0, 25, 0.57); border-radius: 13px;height: 20px; width: 20px;' src='../LabResult/Img/DonorIndication.png' title='Donor indication' />", "")%>
                                </td>
                                <td>
                                    <img alt="Edit" src="../img/Edit.png" data-scanno='<%#Container.DataItem("scan_no")%>'
                                        data-pdcode='<%#Container.DataItem("pd_code")%>' data-bmccnt='<%#Container.DataItem("bmc_cnt")%>'
                                        data-bmcslno='<%#Container.DataItem("bmc_slno")%>' data-bmcslno='<%#Container.DataItem("bmc_slno")%>'
                                        data-prodesc='<%#Container.DataItem("PRODESC")%> ' data-clinicinfo='<%#Container.DataItem("Remarks")%>'
                                        data-techinstns='<%#Container.DataItem("TECHINSTNS")%>' title="Click Here to Edit Result"
                                        id="btnEdit" data-ptno='<%#Container.DataItem("PT_NO")%>' class="NewButton btnEdit"
                                        <%#If(Not IsDBNull(Container.DataItem("BlockUser")), "style='display:none;'", "style='display:inline;'")%> />
                                   
                                    <div data-pdcode='<%#Container.DataItem("pd_code")%>' data-bmno='<%#Container.DataItem("bm_no")%>'
                                        data-bmcslno='<%#Container.DataItem("bmc_slno")%>' data-ptno='<%#Container.DataItem("PT_NO")%>'
                                        data-orderno='<%#Container.DataItem("bdc_radorderno")%>' data-scanno='<%#Container.DataItem("scan_no")%>'
                                        data-bmccnt='<%#Container.DataItem("bmc_cnt")%>' class="NewButton btnEdit" title='Result already opend by <%#If(IsDBNull(Container.DataItem("BlockUser")), "", Container.DataItem("BlockUser"))%>'
                                        <%#If(Not IsDBNull(Container.DataItem("BlockUser")), "style='display:inline;font-size: 10px;font-weight: 500;'", "style='display:none;'")%>>
                                        <img src="Img/OpenResult.png" />
                                        <%#If(IsDBNull(Container.DataItem("BlockUser")), "", Container.DataItem("BlockUser"))%></div>
                                </td>
                                <td >
                                    &nbsp;&nbsp;&nbsp;
                                    <input type="checkbox" id="chkChecked" runat="server" class="chkEach" title="Check for Verify Result"
                                        data-bmcslno='<%#Container.DataItem("SRC_LINKEDBMCSLNO").ToString()%>' data-bmccnt='<%#Container.DataItem("SRC_LINKEDBMCCNT").ToString()%>'
                                        data-pdcode='<%#Container.DataItem("SRC_LINKEDPDCODE").ToString()%>' />
                                    
                                    <input type="hidden" id="hidBillingRemark" runat="server" value='<%#Container.DataItem("BillingRemark")%>' />
                                    <input type="hidden" id="hdnPatientId" runat="server" value='<%#Container.DataItem("PT_NO")%>' />
                                    <div id="flayoutDiv" style="display: none;">
                                        <%#Container.DataItem("Remarks")%>
                                    </div>
                                    <div id="btnRemarkVal" style='<%#If(IsDBNull(Container.DataItem("Remarks")) AndAlso IsDBNull(Container.DataItem("PRODESC")) AndAlso IsDBNull(Container.DataItem("BillingRemark")), "display:none;", "display:block;")%> background-image: url("img/remarksIcon.png");
                                        width: 20px; height: 20px; float: right; background-repeat: no-repeat;' title='' />
                                </td>
                                <td id="tdPacs" runat="server" style="width: 5%;">
                                    
                                    
                                </td>
                                
                            </tr>
                        </ItemTemplate>
                        <FooterTemplate>
                            </table>
                        </FooterTemplate>
                    </asp:Repeater>
                </div>
               
                <div style="text-align: center; background-color: #dfdfdf; height: 35px;margin-top:2px;
                    padding: 0px; vertical-align: middle;" id="Divbottom" class="LGBorder LGShadow">
                    <input type="button" id="btnSave" runat="server" class="NewButton" style="width:auto;
                        top: 6px; margin-right: 12px; float: right;" value="Verify Report [Alt+S]" accesskey="s" />
                    <div class="SummaryCount vvipsub" id="divVvipReq" runat="server">
                        0</div>
                    <div class='SummaryNote vvipsub'>
                        VVIP Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radVvip" runat="server" Style="display: none;" />
                </div>
                <div class='SummaryMain VIPSUM Type'>
                    <div class="SummaryCount vipSub" id="divVipreq" runat="server">
                        0</div>
                    <div class='SummaryNote vipSub Type'>
                        VIP Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radVip" runat="server" Style="display: none;" />
                </div>
                <div class='SummaryMain HPSUM Type'>
                    <div class="SummaryCount HPSub" id="divHpReq" runat="server">
                        0</div>
                    <div class='SummaryNote HPSub'>
                        High Priority Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radHp" runat="server" Style="display: none;" />
                </div>
                <div class='SummaryMain IPSUM Type'>
                    <div class="SummaryCount IPSUB" id="div1" runat="server">
                        0</div>
                    <div class='SummaryNote IPSUB'>
                        IP Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radIp" runat="server" Style="display: none;" />
                </div>
                <div class='SummaryMain OPSUM Type'>
                    <div class="SummaryCount OPSUB" id="div2" runat="server">
                        0</div>
                    <div class='SummaryNote OPSUB'>
                        OP Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radOp" runat="server" Style="display: none;" />
                </div>
                <div  class='SummaryMain EmrgSum Type'>
                    <div class="SummaryCount emrgSUB" id="divEmerg" runat="server">
                        0</div>
                    <div class='SummaryNote emrgSUB'>
                        Emergency Requests</div>
                    <asp:RadioButton GroupName="Summery" ID="radEmergency" runat="server" Style="display: none;" />
                </div>
                
                <div  id="DivTot" class='SummaryMain'>
                    <div class="SummaryCount" id="divtotReq" runat="server">
                        0</div>
                    <div class='SummaryNote'>
                        <b class='DocName'>Total Requests</b></div>
                    <asp:RadioButton GroupName="Summery" ID="radTotal" runat="server" Checked="true"
                        Style="display: none;" />
                    <input type="hidden" id="hdnTotTxt" runat="server" value="" />
                </div>
                <div>
                <span class="Datacount" id="SpnVip" runat="server" style="font-weight: bold; margin-top: -5px;margin-left: -3px; padding-left: 5px;">0</span>
                <img src='../Img/vvip.png'  alt='VVIP' title='VVIP' />
                    <span class="Datacount" id="SpnVVip" runat="server" style="font-weight: bold; margin-top: -5px;margin-left: -3px; padding-left: 5px;">0</span>
                <img src='../Img/Emergency.png'  alt='Emergency' title='Emergency' />
                    <span class="Datacount" id="SpnEmerg" runat="server" style="font-weight: bold; margin-top: -5px;margin-left: -3px; padding-left: 5px;">0</span>
                <img src='../Img/Priority.png'  alt='Emergency' title='Emergency' />
                <div id="DivOP" style="cursor: default;" class="OP Legend LGShadow">
                    OP
                <span id="SpnOp" runat="server" style="margin-top: -19px; margin-left: 8px;" class="Datacount">10</span></div>
                <div id="DivIP" style="cursor: default;" class="IP Legend LGShadow">
                    IP<span id="SpnIp" runat="server" style="" class="Datacount">10</span></div>
                <div id="DivPrevVerification" runat="server" visible="false" style="cursor: default;margin-top: -3px; background: #F5CD32;"
                    class="OP Legend LGShadow">PV</div>
                    <span id="Span1" runat="server" style="">- Preliminary</span>
                
            </div>
        </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btnSave" EventName="ServerClick" />
        </Triggers>
    </asp:UpdatePanel>
    
</asp:Content>
