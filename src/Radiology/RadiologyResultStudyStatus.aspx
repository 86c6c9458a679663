<%@ Page Language="VB" MasterPageFile="~/Radiology/RadiologyMaster.master" AutoEventWireup="false"
    CodeBehind="RadiologyResultStudyStatus.aspx.vb" Inherits="Radiology_RadiologyResultStudyStatus"
    Title="" %>

<%@ Register Src="~/UIComponents/Alerts.ascx" TagPrefix="UC1" TagName="Alerts" %>
<%@ Register Src="~/UIComponents/ToolBar.ascx" TagPrefix="UC2" TagName="ToolBar" %>

<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
    <script language="javascript" type="text/javascript">

        function GetBIllNumber() {
            var BillType = document.getElementById("cmbWiseSelection");
            if (BillType.value == "BW" || BillType.value == "WW") {
                var txtBillNumber = document.getElementById("txtID").value;
                txtBillNumber = txtBillNumber.substr(0, 13);
                document.getElementById("txtID").value = txtBillNumber;
            }
            LoadResultEntryPage();
        }
            function LoadResultEntryPage() {
            var FDate = ""
            var TDate = ""
            if ($("#txtFdate").val() != "" && $("#txtTdate").val() != "") {
                FDate = AssignToDBDateStart($("#txtFdate").val());
                TDate = AssignToDBDateEnd($("#txtTdate").val());
            }
            else {
                FDate = '';
                TDate = '';
            }
            var ScanCenter = $("#hdnNSCode").val();
            var Capiso = $("#hidPacs").val();
            var PatientType = $("#cmbType").val();
            var OpOrIP = $("#cmbOPIP").val();
            var CmbWise = $("#cmbWiseSelection").val();

            var accno = $("#txtID").val();
            var Radiologist = ""; var url = "";
            if ($("#hdnAssihnedDr").val() != "undefined") {
                Radiologist = $("#hdnAssihnedDr").val();
            }
            if (document.getElementById('chkAssigned').checked == true && document.getElementById('chkUnAssigned').checked == false) {
                url = "../Radiology/RadiologyResultStudyStatus.aspx?Result=loading&DoCode=" + Radiologist;
            }
            else if (document.getElementById('chkUnAssigned').checked == true && document.getElementById('chkAssigned').checked == false) {
                url = "../Radiology/RadiologyResultStudyStatus.aspx?Result=LoadingUNASSIGN";
            }
            else {
                url = "../Radiology/RadiologyResultStudyStatus.aspx?Result=loading";
            }
            $("#<%=btnshow.ClientID%>").addClass("onbuttonClick disabled").attr("disabled", "disabled");
            $.post(url, { Fdate: FDate, Tdate: TDate, scancenter: ScanCenter, patientType: PatientType, Capiso: Capiso, Radiologist: Radiologist, Opip: OpOrIP, CmbWise: CmbWise, Accno: accno },
            function (data) {
                $("#btnshow").removeClass("onbuttonClick disabled").removeAttr("disabled");

                if (data.length > 0) {
                    var tempData = $.parseJSON(data);
                    document.getElementById("RptResultEntryDetails_DivLegent").style.display = "none";

                    $('#RptResultEntryDetails_DivTblResultStudyStatus').show();
                    $('#RptResultEntryDetails_DivTblLookUp').hide();
                    $('#RptResultEntryDetails_DivTblStudyDetails').hide();

                    $("#RptResultEntryDetails").html($("#template1").jqote(tempData));
                    $("table.tblResultEntryDetails").tblfreeze({ freezecolumn: 0 });

                    $(".SummaryNote").addClass('disabled');
                    $(".SummaryCount").addClass('disabled');
                    $(".VIPSUM").find('div').css("color", "black");
                    $(".SummaryNote").removeClass('bold');
                    $("#DivTot").find('div').addClass("bold", { duration: 150 });
                    tellClickedDivTot();
                }
                else {
                    if ($("#hdnAssihnedDr").val() != "undefined") {
                        Radiologist = $("#hdnAssihnedDr").val();
                    }
                    var openType = "../Radiology/RadiologyResultStudyStatus.aspx?Result=<%=HttpUtility.JavaScriptStringEncode(Request("Result"))%>";
                    $.post(openType, { Stno: accno, Doccode: "<%=HttpUtility.JavaScriptStringEncode(Request("DoCode"))%>", patienttype: "" },
                    function (data1) {
                        if (data1) {
                            $("#RptResultEntryDetails").html($("#template1").jqote(data1));
                            $("table.tblResultEntryDetails").tblfreeze({ freezecolumn: 0 });
                            $("#DivNoData").css("display", "block");
                            $("#DivContent").css("display", "none");
                            $(".SummaryNote").addClass('disabled');
                            $(".SummaryCount").addClass('disabled');
                            $(".VIPSUM").find('div').css("color", "black");
                            $(".SummaryNote").removeClass('bold');
                            $("#DivTot").find('div').addClass("bold", { duration: 150 });
                            tellClickedDivTot();
                            $(".chkselect").on('click', function () {
                                SelectOnePerson($(this));

                                if ($(this)[0].checked || $(".chkselect:checked").length > 1 || $(".chkselect:checked").length == 0) {

                                    $("#BTNprocess").removeClass("OnSigned");


                                } else {
                                    $("#BTNprocess").addClass("OnSigned");
                                }
                            });
                            $(".OnSigned").css({ 'cursor': '', 'background-color': 'lightgray' });
                        }
                    });
                }
            });
        }
    </script>
    <style type="text/css">
        #<%=divRadiologist.ClientID%> { position: fixed; top: 15%; left: 25%; width: 50% !important; height: auto !important; z-index: 60; background: #fff; border: 1px solid #999; }
    </style>
    <script type="text/javascript">
        function RefreshList() { $('#<%=btnshow.ClientID%>').click(); }
        // Total lists every study again.
        function tellClickedDivTot() { $('#<%=radTotal.ClientID%>').prop('checked', true); RefreshList(); }
        // A procedure group of the selector is Active while its checkbox is checked.
        function ChanegActive() {
            $('.divNurseStationSel li').each(function () { $(this).children('a').toggleClass('Active', $(this).find(':checkbox').prop('checked')); });
        }
        // Puts a radiologist that LoadAjax found into the assigned-radiologist filter.
        function InsertRadiolgist(name, code) {
            $('#<%=txtAssignedDr.ClientID%>').val(name);
            $('#<%=hdnAssihnedDr.ClientID%>').val(code);
        }
        // Calls a page method of this page with a JSON body; done gets its answer.
        function CallPageMethod(name, data, done) {
            $.ajax({ type: 'POST', url: 'RadiologyResultStudyStatus.aspx/' + name, contentType: 'application/json; charset=utf-8',
                data: JSON.stringify(data), dataType: 'json', success: function (r) { done(r.d); } });
        }
        $(document).on('click', '.SummaryMain.Type', function () { $(this).find(':radio').prop('checked', true); RefreshList(); })
            .on('click', '#<%=btnSearch.ClientID%>', RefreshList)
            .on('click', '#BTNprocedure', function () {
                var codes = $('#<%=hdnNSCode.ClientID%>').val().split(',');
                if (codes[0] != '') $('.divNurseStationSel li').each(function () { $(this).find(':checkbox').prop('checked', $.inArray($(this).attr('data-nscode'), codes) >= 0); });
                ChanegActive();
                $('.divNurseStationSel').show();
            })
            .on('change', '.divNurseStationSel li :checkbox', ChanegActive)
            .on('change', '#ChkAll', function () { $('.divNurseStationSel li :checkbox').prop('checked', this.checked); ChanegActive(); })
            .on('click', '#btnNurseClose, #imgNurseClose', function () { $('.divNurseStationSel').hide(); })
            .on('click', '#btnNurseOk', function () {
                $('#<%=hdnNSCode.ClientID%>').val($('.divNurseStationSel li').filter(function () { return $(this).find(':checkbox').prop('checked'); })
                    .map(function () { return $(this).attr('data-nscode'); }).get().join(','));
                $('.divNurseStationSel').hide();
                RefreshList();
            })
            .on('click', '#btnRemarkVal', function () { $(this).children('#flayoutDiv').toggle(); })
            .on('click', '.btnAssign', function () {
                var row = $(this), study = { docode: '', bmcslno: row.attr('data-bmcslno'), bmccnt: row.attr('data-bmccnt'), pdcode: row.attr('data-pdcode') };
                CallPageMethod('LoadRadiologist', study, function (table) {
                    $('#<%=divRadiologist.ClientID%>').data('study', study).empty()
                        .append($('<b/>').text(row.attr('data-desc') + ' - ' + row.attr('data-bmno')), table,
                            '<input type="button" class="NewButton" id="btnAssignSave" value="Save" /> <input type="button" class="NewButton" id="btnAssignClose" value="Close" />')
                        .show();
                });
            })
            .on('change', '#tblradAssignDr .ChkAll', function () { $('#tblradAssignDr .chkDoctor').prop('checked', this.checked); })
            .on('click', '#btnAssignClose', function () { $('#<%=divRadiologist.ClientID%>').hide(); })
            .on('click', '#btnAssignSave', function () {
                var dialog = $('#<%=divRadiologist.ClientID%>');
                var codes = dialog.find('.chkDoctor:checked').map(function () { return $(this).attr('data-docode'); }).get();
                CallPageMethod('AssignStudy', $.extend({ paramData: { RadiologistDetails: codes.join('~')} }, dialog.data('study')), function (answer) {
                    ShowError(answer == 'Success' ? 'info' : 'Warning', answer);
                    if (answer == 'Success') { dialog.hide(); RefreshList(); }
                });
            });
    </script>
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
                Refreshing....
            </div>
            <input type="button" id="BtnLoadHome" runat="server" value="j" class="NewButton" style="display: none;" />                
            <div id="DivResultEntry" runat="server" style="position: absolute; top: 65px; left: 22%; width: 39%;">
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 30px; font-weight: bold; color: black;">From</span>
                <input type="text" runat="server" id="txtFdate" name="txtFDate" style="width: 70px;
                    margin-left: 5px;" tabindex="1" class="" autocomplete="off" />
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 30px; font-weight: bold; color: black;">To</span>
                <input type="text" runat="server" id="txtTdate" name="txtTDate" style="width: 70px;
                    margin-left: 5px;" tabindex="2" class="" autocomplete="off" />
                <input type="button" runat="server" id="btnshow" class="NewButton" value="Show" tabindex="3" />
            </div>
            <input type="hidden" id="hidLabBackDays" runat="server" />
            <div style="position: absolute; left: 75%; top: 43px; text-align: left; display: none;">
                    <input type="checkbox" id="chkAssigned" runat="server" checked="checked" style="margin-right: 5px; vertical-align: middle;"/><label for="ContentPlaceHolder1_chkAssigned" style="font-weight: bold;cursor:pointer" >My Assignment</label>
                    <input type="checkbox" runat="server" id="chkUnAssigned" style="margin-right: 5px; vertical-align: middle;"/><label for="ContentPlaceHolder1_chkUnAssigned" style="font-weight: bold;cursor:pointer" >Unassigned Order</label>
                    <label class="clsAssignedDr" style="font-weight: bold;margin-left:20px;">Assigned Radiologist</label><input style="margin-left:5px;" type="text" id="txtAssignedDr" runat="server" class="clsAssignedDr" /><input type="hidden" id="hdnAssihnedDr" runat="server" />  </div>
                    
                <div style="background-color: rgb(228, 228, 228); line-height: 30px; font-size: 14px;
                    padding-left: 10px; color: rgb(6, 54, 82);">
                    <select id="cmbWiseSelection" runat="server" class="Search" style="width: 12%;" tabindex="4">
                        <option value="BW">Bill# Wise [Alt+1]</option>
                        <option value="PW">Patient ID Wise [Alt+2]</option>
                        <option value="WW">Work Order [Alt+3]</option>
                    </select>
                    <input type="text" class="Search" id="txtID" style="width: 14%;" onblur="GetBIllNumber(this);"
                        runat="server" placeholder="Bill #" tabindex="6" />
                    <select id="cmbType" runat="server" class="Search" style="width: 15%;" tabindex="7">
                        <option value="">--Type--</option>
                        <option value="C">Cash</option>
                        <option value="M">Complimentary</option>
                        <option value="R">Credit</option>
                        <option value="I">Inpatient</option>
                        <option value="O">OP-Credit</option>
                    </select>
                    <select id="cmbOPIP" runat="server" class="Search" style="width: 10%;" tabindex="8">
                        <option value="AL">--ALL--</option>
                        <option value="OP">OP</option>
                        <option value="IP">IP</option>
                    </select>
                    <input type="text" runat="server" class="AdvContent Search" id="txtDoctor" placeholder="Radiologist" style="margin-left: -1px;" tabindex="9" />                    
                    <asp:DropDownList ID="CmbCategory" runat="server">
                    </asp:DropDownList>
                    <img id="imgAdvSearch" src="../img/ArrowDown.png" style="top: 8px;" alt="Advance Search"
                        class="NewButton" title="Click Here To Advan" tabindex="10" />
                    <asp:Image ID="btnSearch" runat="server" Style="top: 8px;" ImageUrl="~/img/search.png"
                        CssClass="NewButton" AccessKey="R" TabIndex="11" ToolTip="Search [Alt+R]">
                    </asp:Image>
                    <input type="button" id="BTNprocedure" class="NewButton" value="Procedure Groups" />
                    <div id="divNurseStationSel" runat="server" class="LGShadow  divNurseStationSel" style="left: 9px; display: none;">
                        </div>
                            <input type="hidden" runat="server" id="hdnNSCode" />
                    <div style="float: right">
                            <input type="text" runat="server" class="AdvContent Search" id="txtPatName" style="margin-left: 0px;"
                            placeholder="Pat Name" />
                            <input type="text" runat="server" class="AdvContent Search" id="txtTestName" placeholder="Test Name" />
                        </div>
                    </div>
                
                <div id="DivContent"  style="overflow-y: auto; box-sizing: border-box;">
                    <div class="LGBorder LGShadow" style="padding: 1px; box-sizing: border-box;" id="DivRepeater"
                        runat="server">
                        <asp:Repeater ID="RptResultEntryDetails" runat="server">
                            <HeaderTemplate>
                                <table class="tblResultEntryDetails" cellspacing="0" cellpadding="3" style="width: 100%;">
                                    <thead>
                                        <tr>
                                            <th>Sl#</th><th>Patient ID</th><th>Patient Name</th><th class="OrdrActnce">Work Order</th><th>Bill#</th><th>Bill Date</th>
                                            <th>Procedure</th><th>Remarks</th><th>Priority</th><th>Radiologist</th><th>Select</th>
                                        </tr>
                                    </thead>
                                    <tbody>
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr>
                                    <td style="text-align: left">
                                        <%#Container.ItemIndex + 1%>
                                        <input id="hidSlno" type="hidden" runat="server" value='<%#Container.ItemIndex + 1%>' />
                                    </td>
                                    <td style="text-align: left">
                                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("PT_NO")))%>
                                        <input id="hidPtno" type="hidden" runat="server" value='<%#Container.DataItem("PT_NO")%>' />
                                        <input id="hidBillSerial" type="hidden" runat="server" value='<%#Container.DataItem("bmc_slno")%>' />
                                        <input id="hdnBmcCount" type="hidden" runat="server" value='<%#Container.DataItem("bmc_cnt")%>' />
                                        <input id="hidPdcode" type="hidden" runat="server" value='<%#Container.DataItem("pd_code")%>' />
                                        <input id="hidBMNO" type="hidden" runat="server" value='<%#Container.DataItem("bm_no")%>' />
                                    </td>
                                    <td class="tdLimit75" style="text-align: left" title='<%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("PTC_NAME")))%>'>
                                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("PTC_NAME")))%>
                                    </td>
                                    <td class="OrdrActnce">
                                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("bdc_radorderno")))%>
                                    </td>
                                    <td style="text-align: left;">
                                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("bm_no")))%>
                                    </td>
                                    <td class="tdLimit75" style="text-align: left;">
                                        <%#CDate(Container.DataItem("bmd_date")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)%>
                                    </td>
                                    <td class="tdLimit100" style="text-align: left;" title='<%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("pdc_desc")))%>'>
                                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("pdc_desc")))%>
                                        <div style='<%#If(IsDBNull(Container.DataItem("PRODESC")), "display:none;", "display:block;font-size: 91%;")%>'>
                                            - &nbsp;<%#HttpUtility.HtmlEncode(Convert.ToString(TrimData(Container.DataItem("PRODESC"))))%></div>
                                        <input type="hidden" id="hdnProDesc" runat="server" value='<%#Container.DataItem("PRODESC")%>' />
                                        <input type="hidden" id="hdnTechInstns" runat="server" value='<%#Container.DataItem("TECHINSTNS")%>' />
                                    </td>
                               
                                    <td>
                                        <div id="btnRemarkVal" style='<%#If(IsDBNull(Container.DataItem("Remarks")) AndAlso IsDBNull(Container.DataItem("PRODESC")) AndAlso IsDBNull(Container.DataItem("BillingRemark")), "display:none;", "display:block;")%> background-image: url("img/remarksIcon.png");
                                            width: 20px; height: 20px; background-repeat: no-repeat;' title='' />
                                        <div id="flayoutDiv" style="display: none; text-align: left !important">
                                            <%#HttpUtility.HtmlEncode(Container.DataItem("Remarks").ToString().Trim())%>
                                        </div>
                                    </td>
                                    
                                    <td>                                        
                                        <%#IIf(Container.DataItem("Priority") = "H", "<img src='../img/Priority03.png'  style='width:20px;vertical-align: bottom;'  title='High Priority' />", "")%>
                                    </td>
                                    <td>                                        
                                        <input type='button' id="btnAssign" runat="server" class="NewButton btnAssign" data-bmcslno='<%#Container.DataItem("bmc_slno")%>'
                                            data-bmccnt='<%#Container.DataItem("bmc_cnt")%>' data-pdcode='<%#Container.DataItem("pd_code")%>' data-desc='<%#Container.DataItem("pdc_desc")%>'
                                            data-bmno='<%#Container.DataItem("bm_no")%>' value="Assign" />
                                    </td>
                                     <td style="text-align: left;">
                                        <input id="chkSelect" runat="server" style="" type="checkbox" class="chkselect" />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </tbody> </table>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                    <div style="width: 77%; position: absolute; margin-left: 25px; background-color: rgb(161, 168, 174);
                        margin-top: 18px;" class="LGShadow" id="DivNoData" runat="server" visible="false">
                        <span style="margin-left: 44%; font-size: medium; color: rgb(255, 255, 255);">No Result
                            Found</span>
                    </div>
                </div>                
                <input id="BTNprocess" runat="server" type="button" class="NewButton" style="margin-left: 5px;
                                        width: auto; cursor: pointer;" value="Mark as performed [Alt+S]" tabindex="13" accesskey='s' />
                    <div class="SummaryMain VVIPSUM Type">
                        <div class='SummaryCount vvipsub' id="divVvipReq" runat="server">
                            0
                        </div>
                        <div class='SummaryNote vvipsub'>
                            VVIP Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radVvip" Style="display: none;" />
                    </div>
                    <div class='SummaryMain VIPSUM Type'>
                        <div class='SummaryCount vipSub' id="divVipreq" runat="server">
                            0
                        </div>
                        <div class='SummaryNote vipSub Type'>
                            VIP Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radVip" Style="display: none;" />
                    </div>
                    <div class='SummaryMain HPSUM Type'>
                        <div class='SummaryCount HPSub' id="divHpReq" runat="server">
                            0
                        </div>
                        <div class='SummaryNote HPSub'>
                            High Priority Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radHp" Style="display: none;" />
                    </div>
                    <div class='SummaryMain IPSUM Type'>
                        <div class='SummaryCount IPSUB' id="div1" runat="server">
                            0
                        </div>
                        <div class='SummaryNote IPSUB'>
                            IP Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radIp" Style="display: none;" />
                    </div>
                    <div class='SummaryMain OPSUM Type'>
                        <div class='SummaryCount OPSUB' id="div2" runat="server">
                            0
                        </div>
                        <div class='SummaryNote OPSUB'>
                            OP Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radOp" Style="display: none;" />
                    </div>
                    <div class='SummaryMain EmrgSum Type'>
                        <div class='SummaryCount emrgSUB' id="divEmerg" runat="server">
                            0
                        </div>
                        <div class='SummaryNote emrgSUB'>
                            Emergency Requests
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radEmergency" Style="display: none;" />
                    </div>
                    <div onclick="tellClickedDivTot();" id="DivTot" class='SummaryMain'>
                        <div class='SummaryCount' id="divtotReq" runat="server">
                            0
                        </div>
                        <div class='SummaryNote'>
                            <b class='DocName'>Total Requests</b>
                        </div>
                        <asp:RadioButton GroupName="Summery" runat="server" ID="radTotal" Checked="true"
                            Style="display: none;" />
                        <input type="hidden" runat="server" id="hdnTotTxt" value="" />
                        <input type="hidden" runat="server" id="hdnSysatroPacs" />
                </div>
                <div style="background-color: rgb(228, 228, 228); line-height: 30px; font-size: 14px;
                    height: 28px; padding-right: 10px; text-align: right; color: rgb(6, 54, 82);">
                    <span class="Datacount" id="SpnVip" runat="server" style="font-weight: bold; margin-top: -5px;
                            margin-left: -3px; padding-left: 5px;"></span>
                            <img src='../Img/vvip.png'  alt='VVIP' title='VVIP' />
                        <span class="Datacount" id="SpnVVip" runat="server" style="font-weight: bold; margin-top: -5px;
                            margin-left: -3px; padding-left: 5px;"></span>

                            <img src='../Img/Emergency.png'  alt='Emergency' title='Emergency' />
                        <span class="Datacount" id="SpnEmerg" runat="server" style="font-weight: bold; margin-top: -5px;
                            margin-left: -3px; padding-left: 5px;"></span><span runat="server" id="SpnOp" style="margin-top: -13px; margin-left: 2px;" class="Datacount">10</span>
                </div>
                <div style="cursor: default;0px !important;" id="DivIP" class="IP Legend">
                    IP<span runat="server" id="SpnIp" style="margin-top: -14px;" class="Datacount">10</span>
                </div>
              
             
            
            <iframe id="PrintFrameForEntryPage" style="width: 100%; display: none"></iframe>
            <iframe id="divTrSummary" runat="server" style="border-style: none; border-color: inherit;
                border-width: 0px; width: 99.8%; z-index: 20px; position: absolute; left: 2px;
                right: 10px; display: none;"></iframe>
        </ContentTemplate>
    </asp:UpdatePanel>
    <div id="divRadiologist" runat="server" style="width: 100%; padding: 3px !important;overflow:hidden;display:none;
            box-sizing: border-box; height: 60%;">
        </div>
</asp:Content>
