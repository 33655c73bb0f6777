<%@ Page Language="vb" AutoEventWireup="false" MasterPageFile="~/MPThree.master" CodeFile="billing_labbillrefund.aspx.vb" Inherits="Billing_LabBillRefund" Title="OP - Bill Refund" %>

<%@ Register TagPrefix="cc" Namespace="System.Web.UI.WebControls.KMValidatorControls"
    Assembly="KMValidators" %>
<%@ Register TagPrefix="cc" Namespace="System.Web.UI.WebControls.KMShortcutMgrControls"
    Assembly="KMShortcutMgr" %>
<%@ Register TagPrefix="cc" Namespace="System.Web.UI.WebControls.KMPopupControls"
    Assembly="KMPopup" %>

<asp:Content ContentPlaceHolderID="head" runat="server">
    <script src="../Scripts/jquery.ui.widget.min.js?v=#{BuildVersion}#" type="text/javascript"></script>
    <script src="../Scripts/jquery.cookie.js?v=#{BuildVersion}#" type="text/javascript"></script>
    <script src="../Scripts/Billing/billing_labbillrefund.js?v=#{BuildVersion}#" type="text/javascript" charset="utf-8"></script>
    <script src="../Scripts/label.printer.api.js?v=#{BuildVersion}#" type="text/javascript" charset="utf-8"></script>

    <style type="text/css">
        .ui-draggable {
            width: 500px;
            height: 250px;
        }

        #grdDetails tr td:nth-child(8),
        #grdDetails tr td:nth-child(9) {
            text-align: left;
        }

        .borderline {
            border-bottom: 1px solid #ccc;
        }
    </style>

    <script language="javascript" type="text/javascript">
        var gServerDate = "<%= now.Tostring(Application("DateFormat")+ " "+Application("ShortTimeFormat"),System.Globalization.CultureInfo.CurrentCulture)%>"
    </script>
</asp:Content>

<asp:Content ContentPlaceHolderID="content" runat="server">
    <div class="container-fluid header-btn-con">
        <div class="row clearfix">
            <div class="col-md-4 col-sm-4">
                <h4 class="page-title">OP Billing Refund</h4>
            </div>
            <div class="text-right" runat="server" id="divUserAction">
                <button type="button" class="btn btn_new" disabled="disabled" id="btnNew">
                    <i class="fa fa-plus"></i>New
                </button>
                <button type="button" class="btn btn_skip" disabled="disabled" id="btnSave">
                    <i class="fa fa-save"></i>Save
                </button>
                <button type="button" class="btn btn_print" disabled="disabled" id="btnPrint">
                    <i class="fa fa-print"></i>Print
                </button>
                <button type="button" class="btn btn_cancel" disabled="disabled" id="btnCancel">
                    <i class="fa fa-times"></i>Cancel
                </button>
                <button type="button" class="btn btn_skip" disabled="disabled" id="btnAudit">
                    <i class="fa fa-balance-scale"></i>Audit
                </button>
            </div>
        </div>
    </div>

    <div class="container-fluid filter-form-con">
        <div class="row">
            <div class="col-md-3 col-sm-3">
                <div class="form-group">
                    <label class="text-label width-100 col-sm-4 control-label p-0">Bill No</label>
                    <div class="col-sm-8 p-0">
                        <asp:TextBox ID="txtbillnumber" CssClass="form-control Mandatory" MaxLength="30"
                            TabIndex="1" runat="server" Text="NEW" onkeypress="return AlphaNumeric(event)"
                            onChange="javascript:return ClearBillNumber();">
                        </asp:TextBox>
                        <input id="hfBillNo" runat="server" type="hidden" />
                        <cc:KMPopupExtender DisplayOnFocus="true" runat="server" ID="KMPopupExtender1"
                            PopupControlID="Panel3"
                            TargetControlID="txtbillnumber"
                            DisplayOnClick="true"
                            ParentElementID=" ">
                        </cc:KMPopupExtender>
                        <asp:RequiredFieldValidator runat="server" ID="RequiredFieldValidator3" ControlToValidate="txtbillnumber"
                            ErrorMessage="Required Bill No" Display="none" SetFocusOnError="true" ValidationGroup="vgSave">
                        </asp:RequiredFieldValidator>
                    </div>
                </div>
            </div>
            <div class="col-md-3 col-sm-3">
                <div class="form-group">
                    <label class="text-label width-100 col-sm-4 control-label p-0">Bill Date</label>
                    <div class="col-sm-8 p-0">
                        <div class="input-group date-time">
                            <input id="txtbilldate" type='text' class="form-control Mandatory KMDateafter" runat="server" tabindex="2" value="<%=now.ToString(Application("DateFormat")+ " "+Application("ShortTimeFormat"),System.Globalization.CultureInfo.CurrentCulture)%>" />
                            <span class="input-group-addon">
                                <span class="fa fa-calendar"></span>
                            </span>
                        </div>
                    </div>
                </div>
            </div>
            <div class="col-md-3 col-sm-3">
                <div class="form-group">
                    <label class="text-label width-100 col-sm-4 control-label p-0">Token</label>
                    <div class="col-sm-8 p-0">
                        <asp:TextBox ID="TxtApp" runat="server" CssClass="form-control" TabIndex="3" MaxLength="15" onkeypress="NumbersOnly()"></asp:TextBox>
                        <input type="hidden" runat="server" id="hfcalc" value="N" />
                        <input type="hidden" runat="server" visible="false" id="hfMode" value="final" />
                        <input type="hidden" runat="server" id="hlpbillno" value="N" />
                        <input type="hidden" runat="server" id="hdnMode" value="N" />
                    </div>
                </div>
            </div>
            <div class="col-md-3 col-sm-3">
                <div class="form-group">
                    <label class="text-label width-100 col-sm-4 control-label p-0">Receipt No</label>
                    <div class="col-sm-8 p-0">
                        <asp:TextBox ID="txtreceiptno" CssClass="form-control" MaxLength="30" TabIndex="4" runat="server"
                            onkeypress="return AlphaNumeric(event)" onChange="javascript:return ClearBillNumber();">
                        </asp:TextBox>
                        <input type="hidden" id="hdnBillID" runat="server" value="0" />
                        <input type="hidden" id="hdnDateFormat" runat="server" value="0" />
                    </div>
                </div>
            </div>
        </div>
    </div>

    <div class="container-fluid desired-height">
        <div class="row">
            <div class="col-md-12 col-sm-12">
                <ul class="nav nav-tabs" role="tablist">
                    <li role="presentation" class="active">
                        <a href="#patientdetailstab" id="liPatientDetail" aria-controls="patientdetailstab" role="tab" data-toggle="tab" tabindex="-1">
                            Patient Details <span class="nav-counter"></span>
                        </a>
                    </li>
                    <li role="presentation">
                        <a href="#billdetailstab" id="liBilldet" aria-controls="billdetailstab" role="tab" data-toggle="tab" tabindex="-1">
                            Bill Details <span class="nav-counter"></span>
                        </a>
                    </li>
                </ul>

                <div class="tab-content">
                    <div id="patientdetailstab" role="tabpanel" class="tab-pane active">
                        <div class="lyt-frm lyt-srh-rslt lyt-invt-sm">
                            <div class="lyt-rw">
                                <div class="container-fluid">
                                    <div class="row form-vertical">
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Bill Ref No</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:TextBox runat="server" ID="txtBillRefNo" CssClass="form-control" ReadOnly="True" TabIndex="8"></asp:TextBox>
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">MR No</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:TextBox ID="txtmrnnumber" CssClass="form-control Mandatory" MaxLength="30" TabIndex="5"
                                                        runat="server" onkeypress=" return AlphaNumeric(event)" onblur="javascript:GetNameFromMRN(event);">
                                                    </asp:TextBox>
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Patient Name</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:TextBox runat="server" ID="txtpatientname" MaxLength="30" CssClass="form-control" ReadOnly="true"
                                                        TabIndex="6">
                                                    </asp:TextBox>
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Visit Type</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:DropDownList runat="server" ID="cboVisitType" CssClass="form-control" TabIndex="9">
                                                    </asp:DropDownList>
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Doctor</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:DropDownList ID="cboDoctor" runat="server" CssClass="form-control" TabIndex="10" AutoPostBack="True"
                                                        onChange="javascript:return FillDepartment();">
                                                    </asp:DropDownList>
                                                    <input type="hidden" id="hdnDrId" runat="server" value="0" />
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Billing Type</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:RadioButtonList ID="rbtnstatus" runat="server" CssClass="radio" RepeatDirection="Horizontal">
                                                        <asp:ListItem Text="Cash" Value="C" Selected="True"></asp:ListItem>
                                                        <asp:ListItem Text="Credit" Value="R"></asp:ListItem>
                                                        <asp:ListItem Text="Card" Value="X"></asp:ListItem>
                                                    </asp:RadioButtonList>
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Department</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:DropDownList ID="cboDept" runat="server" CssClass="form-control" TabIndex="11">
                                                        <asp:ListItem Text="Select" Value="0"></asp:ListItem>
                                                    </asp:DropDownList>
                                                    <input type="hidden" id="hdnDeptId" runat="server" value="0" />
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Category</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:DropDownList ID="cboCategory" runat="server" CssClass="form-control" TabIndex="12">
                                                        <asp:ListItem Text="Select" Value="0"></asp:ListItem>
                                                    </asp:DropDownList>
                                                    <input type="hidden" id="hdnCatId" runat="server" value="0" />
                                                </div>
                                            </div>
                                        </div>
                                        <div class="col-md-3 col-sm-3">
                                            <div class="form-group">
                                                <label class="text-label width-100 col-sm-3 control-label p-0">Remarks</label>
                                                <div class="col-sm-9 p-0">
                                                    <asp:TextBox id="TxtRemarks" ClientIDMode="Static" TabIndex="13" runat="server" 
                                                        CssClass="form-control" MaxLength="100" TextMode="MultiLine" 
                                                        Rows="2"></asp:TextBox></td>
                                                </div>
                                            </div>
                                        </div>
                                    </div>
                                </div>
                            </div>
                        </div>
                    </div>
                    <div id="billdetailstab" role="tabpanel" class="tab-pane">
                        <div class="lyt-frm lyt-srh-rslt lyt-rfb-bdt-sm">
                            <div class="lyt-rw">
                                <div class="lyt-cl scd">
                                    <asp:GridView ID="grdDetails" runat="server" CssClass="table table-bordered table-hover table-striped dataTable no-footer"
                                        borderStyle="None" AutoGenerateColumns="False" BorderWidth="0px"
                                        GridLines="None" DataKeyNames="slno" AllowSorting="true" 
                                        AllowPaging="True" PageSize="5">
                                        <RowStyle CssClass="dvtablevrywht" />
                                        <AlternatingRowStyle CssClass="dvtablevryltwht" />
                                        <Columns>
                                            
                                            <asp:TemplateField HeaderText="Del"  HeaderStyle-CssClass="itemalign" ItemStyle-CssClass="itemalign">
                                                <ItemTemplate>
                                                    <asp:CheckBox ID="chkSelect" onclick="CalculateBilltotal();" runat="server" />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                            
                                            <asp:TemplateField HeaderText="Check All" HeaderStyle-CssClass="itemcenter" ItemStyle-CssClass="itemcenter">
                                                <HeaderTemplate>
                                                    <table width="35%">
                                                        <tr class="itemcenter">
                                                            <td style="width: 5%; padding-left: 3px;"></td>
                                                            <td width="95%;">
                                                                <asp:CheckBox ID="chkbill" TabIndex="38" runat="server" onclick="Javascript: return FncCheckAll(this)"></asp:CheckBox></td>
                                                        </tr>
                                                    </table>
                                                </HeaderTemplate>
                                            </asp:TemplateField>
                                            <asp:BoundField DataField="slno" HeaderText="Serial No" HeaderStyle-CssClass="itemalign"
                                                ItemStyle-CssClass="itemalign"></asp:BoundField>
                                            <asp:BoundField DataField="pdn_code" HeaderText="Item" HeaderStyle-CssClass="itemalign"
                                                ItemStyle-CssClass="itemalign"></asp:BoundField>
                                            <asp:BoundField DataField="pdn_name" HeaderText="Item Name" ItemStyle-CssClass="itemalign"
                                                HeaderStyle-CssClass="itemalign"></asp:BoundField>
                                            <asp:BoundField DataField="pdn_qty" HeaderText="Bill Qty" ItemStyle-CssClass="itemcenter"
                                                HeaderStyle-CssClass="itemcenter"></asp:BoundField>
                                                
                                            <asp:TemplateField HeaderText="Refund Qty" ItemStyle-CssClass="itemalign " HeaderStyle-CssClass="itemalign " ItemStyle-Width="5%" HeaderStyle-Width="5%" ControlStyle-Width="83%">
                                                <ItemTemplate>
                                                    <asp:TextBox ID="txtrefundqty" runat="server" Text='<%# Bind("rfn_qty") %>'></asp:TextBox>
                                               </ItemTemplate> 
                                             </asp:TemplateField>             
                                            <asp:TemplateField HeaderText="Rate" ItemStyle-CssClass="itemalign " HeaderStyle-CssClass="itemalign " ItemStyle-Width="11%" HeaderStyle-Width="11%" ControlStyle-Width="93%">
                                                <ItemTemplate>
                                                    <asp:TextBox ID="txtrate" runat="server" Text='<%# Bind("pdn_rate") %>'
                                                        CssClass="itemalign Mandatory txtrate" onfocus="this.select();" onkeypress="return NumbersOnly(event);"></asp:TextBox>
                                                    <input type="hidden" id="hdnrate" runat="server" value='<%#Convert.ToString(Eval("pdn_rate"), System.Globalization.Cultureinfo.CurrentCulture) %>' onkeypress="return NumbersOnly(event);" data-rate='<%#Convert.ToString(Eval("pdn_rate"), System.Globalization.Cultureinfo.CurrentCulture) %>' />
                                                    <input type="hidden" id="hfpdquantity" runat="server" value='<%#Convert.ToString(Eval("pdn_qty"), System.Globalization.Cultureinfo.CurrentCulture) %>' />
                                                    <input type="hidden" id="hfqtyactual" runat="server" value='<%#Convert.ToString(Eval("pdn_rate"), System.Globalization.Cultureinfo.CurrentCulture) %>' />
                                                    <input type="hidden" id="hdnAcualrate" runat="server" value='<%#Convert.ToString(Eval("pdn_rate"), System.Globalization.Cultureinfo.CurrentCulture) %>' />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                            
                                            <asp:BoundField DataField="bmn_disper" HeaderText="Dis. %" HeaderStyle-CssClass="itemalign "
                                                ItemStyle-CssClass="itemalign "></asp:BoundField>
                                            <asp:BoundField DataField="bmn_disamt" HeaderText="Dis. Amt" HeaderStyle-CssClass="itemalign "
                                                ItemStyle-CssClass="itemalign "></asp:BoundField>
                                            <asp:BoundField DataField="refundamt" HeaderText="Refund Amt" HeaderStyle-CssClass="itemalign "
                                                ItemStyle-CssClass="itemalign "></asp:BoundField>
                                            <asp:BoundField DataField="deduct" HeaderText="Deduct" HeaderStyle-CssClass="itemalign "
                                                ItemStyle-CssClass="itemalign "></asp:BoundField>
                                            <asp:BoundField DataField="copay" HeaderText="Co-Pay" HeaderStyle-CssClass="itemalign "
                                                ItemStyle-CssClass="itemalign "></asp:BoundField>
                                                
                                            <asp:TemplateField HeaderText="Insured" HeaderStyle-CssClass="itemins " ItemStyle-CssClass="itemins ">
                                                <ItemTemplate>
                                                    <asp:Image ID="imgscheme" runat="server" ImageUrl='<%# Bind("img") %>'></asp:Image>
                                                    <input id="hdnrpcscheme" type="hidden" runat="server" value='<%# Bind("RPC_SCHEME") %>' />
                                                    <input id="hfdiscperc" type="hidden" runat="server" value='<%# Bind("bmn_disper") %>' />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                                
                                            <asp:TemplateField HeaderText="IP">
                                                <ItemTemplate>
                                                    <asp:Image ID="imgpk" runat="server" ImageUrl='<%# Bind("pkimg") %>'></asp:Image>
                                                    <input id="hdnpk" type="hidden" runat="server" value='<%# Bind("ipoppackage") %>' />
                                                    <input id="hfRefundamt" type="hidden" runat="server" value="" />
                                                    <input id="hfdisamt" type="hidden" runat="server" value="" />
                                                    <input id="hfdeduct" type="hidden" runat="server" value="" />
                                                    <input id="hfcopay" type="hidden" runat="server" value="" />
                                                    <input id="hfpdnrate" type="hidden" runat="server" value="" />
                                                    <input id="BlockStatus" type="hidden" runat="server" value="" />
                                                    <input id="hfstatus" type="hidden" runat="server" value="" />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                        </Columns>
                                    </asp:GridView>
                                </div>
                            </div>
                            <div class="lyt-rw">
                                <div class="lyt-cl scd">
                                    <table class="table table-bordered table-hover table-striped dataTable no-footer">
                                        <tr class="bg-header">
                                            <td colspan="10" class="txt-bld">
                                                <span class="text-label" style="float: left;">Calculate Rate :</span>
                                                <asp:TextBox CssClass="form-control number-field grid-control grid-tf" ID="txtrate" runat="server" MaxLength="5" TabIndex="20" AutoPostBack="true"></asp:TextBox>
                                                <asp:TextBox type="text" ID="txtpdnRate" name="txtRate[]" style="display: none" class="grid-control grid-tf w-50 pull-left" autocomplete="off" MaxLength="5" runat="server"></asp:TextBox>
                                            </td>
                                        </tr>
                                        <tr class="bg-header">
                                            <td class="text-label text-wrap col-md-6 col-sm-6 col-xs-6 text-left br-0">Bill Amount</td>
                                            <td class="col-md-6 col-sm-6 col-xs-6 text-right">
                                                <asp:TextBox ID="txtbtotal" runat="server" ReadOnly="True" TabIndex="16" Width="30%" MaxLength="10"></asp:TextBox></td>
                                        </tr>
                                        <tr class="bg-header">
                                            <td class="text-label text-wrap col-md-6 col-sm-6 col-xs-6 text-left br-0">Co-Payment</td>
                                            <td class="col-md-6 col-sm-6 col-xs-6 text-right">
                                                <asp:TextBox ID="txtCoAmt" runat="server" ReadOnly="True" TabIndex="17" Width="30%" MaxLength="10"></asp:TextBox></td>
                                        </tr>
                                        <tr class="bg-header">
                                            <td class="text-label text-wrap col-md-6 col-sm-6 col-xs-6 text-left br-0">Dis. Amt</td>
                                            <td class="col-md-6 col-sm-6 col-xs-6 text-right">
                                                <asp:TextBox ID="txtDisAmt" runat="server" ReadOnly="True" TabIndex="18" Width="30%" MaxLength="9"></asp:TextBox></td>
                                        </tr>
                                        <tr class="bg-header">
                                            <td class="text-label text-wrap col-md-6 col-sm-6 col-xs-6 text-left br-0">Net Amount</td>
                                            <td class="col-md-6 col-sm-6 col-xs-6 text-right">
                                                <asp:TextBox ID="txtnetamount" runat="server" ReadOnly="True" TabIndex="20" Width="30%" MaxLength="10"></asp:TextBox></td>
                                        </tr>
                                    </table>
                                </div>
                            </div>
                        </div>
                    </div>
                </div>
            </div>
        </div>
    </div>
    <asp:Panel ID="pnlRemarks" runat="server" CssClass="handle" Height="65%" Style="display: none;">
        <div class="card no-p">
            <div class="card-header grid-hdr">
                <div class="n-f">
                    <i style="float: left" class="fa fa-clipboard"></i>
                    <h3 class="card-title" style="float: left">Remark</h3>
                </div>
            </div>
            <div class="grid-title">
                <div class="grid-cntrls n-f">
                    <button type="button" class="btn btn_red" onclick="MposClose()" tabindex="3" id="btnClosCenter">
                        <i class="fa fa-close"></i>Close
                    </button>
                </div>
            </div>
            <div style="border: solid 1px #e9e9e9; margin: 10px;">
                <textarea cols="35" rows="10" onkeypress="return CheckRemarkLength(event)" tabindex="11" id="txtrefundRemarks" runat="server"></textarea>
            </div>
        </div>
    </asp:Panel>

    <asp:Panel ID="pnlError" runat="server" Style="display:none;" class="modal-dialog w-60">
        <div class="modal-content">
          <div class="modal-header text-left">
            <button type="button" class="close color-black" onclick="closeErrormodal();">&times;</button>
            <h4 class="modal-title">Alert !</h4>
           </div>
          <div class="modal-body" id="dvError">
            
          </div>
          <div class="modal-footer text-left">
              <button type="button" onclick="closeErrormodal();" id="btnClose" class="btn btn_red">
                <i class="fa fa-close">
                </i>Close
              </button>
          </div>
        </div>
    </asp:Panel>
    
    <asp:Panel ID="Panel3" runat="server" Style="display:none;" class="modal-dialog">
        <div class="modal-content">
          <div class="modal-header text-left">
            <button type="button" class="close color-black" onclick="closeErrormodal();">&times;</button>
            <h4 class="modal-title">Bill Summary</h4>
           </div>
          <div class="modal-body" id="billSummary">
          
          </div>
        </div>
    </asp:Panel>
    <div runat="server" id="DivFooterUpdate">
        <input id="hdnSortExpression1" runat="server" type="hidden" />
        <input id="hdnSortDirection1" runat="server" type="hidden" />
        <input id="hdnPgeDt" runat="server" type="hidden" />
        <input id="hdnPgeVal" runat="server" type="hidden" />
        <input id="Textbox1" runat="server" type="hidden" />
        <input id="hndAllOverAuthstatus" runat="server" type="hidden" />
        <input id="hndAllOverCage" runat="server" type="hidden" />
        <input id="hdnDefaultConsultRates" runat="server" type="hidden" />
        <input id="hdnBlockstatus" runat="server" type="hidden" value="0" />
        <input type="text" id="hdnBillAudit" runat="server" style="display: none;" value="N" />
    </div>
</asp:Content>
