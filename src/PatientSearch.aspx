<%@ Page Language="vb" Debug="true" AutoEventWireup="false" EnableEventValidation="false"
    CodeBehind="PatientSearch.aspx.vb" Inherits="FrontDesk_PatientSearch" %>

<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, user-scalable=yes">
    <link href="../css/Samplejs.css" rel="stylesheet" />
    <link href="../css/inifni-style.css" rel="stylesheet" />
    <link href="../css/cssa.css" rel="stylesheet" />
    <link href="../css/tablestyle.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript" src="../js/jquery.min.js"></script>
    <script type="text/javascript" src="../jquery/jquery.min.js"></script>
    <script src="../jquery/DataTable/jquery.dataTables.min.js" type="text/javascript"></script>
    <link href="../css/inifni-style.css" rel="stylesheet" />
    <title></title>
    <style type="text/css">
        body
        {
            font-size:12px;
            background-color: #ffffff;
        }

        .PInfoTd
        {
            width:160px;
        }
        
    </style>
</head>
<body>
    <form id="frmPatientSearch" runat="server">
    <asp:ScriptManager ID="ScriptManger1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="UpdateProgess1" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus">
                Processing.. Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <div id="PatientSearch" runat="server" style="color: #000; height: 100%; width: 100%;
                box-sizing: border-box; padding: 8px; margin-top: -20px;">
                <div id="DivLeftSelection" class="LGBorder" style="width: 100%; margin-top: 14px;
                    background-color: rgba(133, 133, 133, 0.04); height: 100%;">
                    <input type="hidden" id="hidHeight" runat="server" />
                    <div class="input_div marginp">
                        <p>
                            Patient ID
                        </p>
                        <input runat="server" type="text" class="input_single" pasteable name="txtPatientID" id="txtPatientID"
                            autofocus value="" placeholder="Patient ID" autocomplete="off" maxlength="10">
                    </div>
                    <div class="input_div">
                        <p>
                            Patient Name
                        </p>
                        <input runat="server" type="text" class="input_single" pasteable name="txtPatientName" id="txtPatientName"
                            value="" placeholder="3 characters are needed" maxlength="100">
                    </div>
                    <div class="input_div">
                        <p>
                            Phone
                        </p>
                        <input runat="server" type="text" class="input_single" pasteable name="txtPhone" id="txtPhone"
                            value="" placeholder="Phone" maxlength="20" onkeypress='return numOnly(event)' />
                    </div>
                    <div class="input_div">
                        <p>
                            Salutation
                        </p>
                        <select runat="server" class="input_single2 W93" id="cmbSalutation" name="cmbSalutation" placeholder="Select Salutation">
          
                                                       
                        </select>
                    </div>
                    <div class="input_div">
                        <p>
                            Address
                        </p>
                        <input runat="server" type="text" class="input_single" name="txtAddress" id="txtAddress"
                            placeholder="Address" value="" maxlength="100">
                    </div>
                    <div class="input_div">
                        <p>
                            Mobile
                        </p>
                        <input runat="server" type="text" pasteable class="input_single" name="txtMobile" id="txtMobile"
                            placeholder="Mobile" value="" maxlength="25" onkeypress='return numOnly(event)'>
                    </div>
                    <div class="input_div">
                        <p>
                            National ID
                        </p>
                        <input runat="server" type="text" class="input_single" name="txtNationalID" id="txtNationalID"
                            placeholder="National ID" value="" maxlength="50">
                    </div>
                    <div class="input_div">
                        <p>
                            Nationality
                        </p>
                        <input runat="server" type="text" pasteable class="input_single" name="txtNationality" id="txtNationality"
                            placeholder="Nationality" value="" maxlength="40">
                    </div>
                    <div class="input_div">
                        <p>
                            E-mail
                        </p>
                        <input runat="server" type="text" class="input_single" name="txtEmail" id="txtEmail"
                            placeholder="E-mail" value="" maxlength="70">
                    </div>
                    <div class="input_div">
                        <p>
                            Employee No
                        </p>
                        <input runat="server" type="text" class="input_single" name="txtEmployeeID" id="txtEmployeeID"
                            placeholder="Employee No" value="" maxlength="10">
                    </div>
                    <div class="input_div">
                        <p>
                            Organisation
                        </p>
                        <select runat="server" class="input_single2  W93" name="cmbOrganization" id="cmbOrganization"
                            placeholder="Organization">
                        </select>
                    </div>
                    <div class="input_div">
                        <p>
                            Region
                        </p>
                        <select runat="server" class="input_single2  W93" name="cmbRegion" id="cmbRegion"
                            placeholder="Region">
                        </select>
                    </div>
                    <div class="input_div">
                        <p>
                            Religion
                        </p>
                        <select runat="server" class="input_single2  W93" name="cmbReligion" id="cmbReligion"
                            placeholder="Religion">
                        </select>
                    </div>
                    <div class="input_div">
                        <p>
                            Occupation
                        </p>
                        <select runat="server" class="input_single2  W93" name="cmbOccupation" id="cmbOccupation"
                            placeholder="Occupation">
                        </select>
                    </div>
                    <asp:Button ID="btnPatientSearch" runat="server" CssClass="NewButton" Text="Search[Alt+R]"
                        UseSubmitBehavior="true" Style="width: 100px; height: 30px;" AccessKey="R" ToolTip="Patient Search" />
                    <input type="button" id="btnClear" runat="server" class="NewButton" style="width: 100px;
                                height: 30px; left: 13px; float: right; margin-right: 10px;" accesskey="c" title="Click for Clear"
                        value="Clear[Alt+C]">
                </div>
            </div>
            <div id="SearchListDiv" runat="server" style="height: 93%; margin: 0px; padding: 0px;
                    box-sizing: border-box;">
                <div id="divPatientGrid" style="box-sizing: border-box; width: 99%; padding: 0px;
                        margin: 0px; left: 10px; overflow-x: auto; overflow-y: hidden;">
                    <asp:GridView runat="server" ID="grdPatients" CssClass="CommonTable dataTable grdPatient"
                        BorderStyle="None" CellSpacing="0" CellPadding="4" AllowPaging="true" AutoGenerateColumns="false"
                        PageSize="10" GridLines="None" Width="100%">
                        <RowStyle Height="25px" />
                        <PagerSettings Mode="NumericFirstLast" FirstPageText="First" NextPageText="Next"
                            PreviousPageText="Prev." LastPageText="Last" />
                        <PagerStyle CssClass="pgr" />
                        <Columns>
                            <asp:TemplateField HeaderText="Sl#" HeaderStyle-HorizontalAlign="Left">
                                <ItemTemplate>
                                    <%#Convert.ToString(Container.DataItemIndex+1) %>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="PT_NO" HeaderText="Patient ID"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:TemplateField HeaderText="Patient Name" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                                ItemStyle-CssClass="PInfoTd">
                                <ItemTemplate>
                                    <asp:Label runat="server" ID="PTC_PTNAME" Text='<%#Server.HtmlEncode(Convert.ToString(Eval("Salutation").ToString().Replace(".","") & ". " & Eval("PTC_PTNAME")))%>'></asp:Label>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="PTC_SEX" HeaderText="Gender"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField DataField="PTD_DOB" HeaderText="DOB"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:TemplateField HeaderText="Address" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                                ItemStyle-CssClass="PInfoTd">
                                <ItemTemplate>
                                    <label><%# Server.HtmlEncode(Eval("PtAddress").ToString().Trim().TrimEnd(","))%></label>
                                    </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="PTC_LOPHONE" HeaderText="Phone"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField DataField="PTC_MOBILE" HeaderText="Mobile No"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField DataField="PTC_EMAIL" HeaderText="Email"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField DataField="PTC_NATIONALITY" HeaderText="Nationality"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField DataField="PTC_CIVILCARDNO" HeaderText="National ID"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:TemplateField HeaderText="Local Address" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                                ItemStyle-CssClass="PInfoTd">
                                <ItemTemplate>
                                    <label><%# Server.HtmlEncode(Eval("PtLocalAddress").ToString().Trim().TrimEnd(","))%></label>
                                    </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="EmployeeID" HeaderText="EmployeeID"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:BoundField DataField="BLOODGROUP" HeaderText="Blood Group"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:BoundField DataField="Occupation" HeaderText="Occupation"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:BoundField DataField="Religion" HeaderText="Religion"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:BoundField DataField="Region" HeaderText="Region"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:TemplateField HeaderText="Last Visited Doctor" HeaderStyle-HorizontalAlign="Left"
                                ItemStyle-HorizontalAlign="Left" ItemStyle-CssClass="PInfoTd">
                                <ItemTemplate>
                                    <asp:Label runat="server" ID="LastVisitedDoctor" Text='<%#Server.HtmlEncode(Convert.ToString(Eval("LastVisitedDoctor")))%>'></asp:Label>
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Info" ItemStyle-HorizontalAlign="Left">
                                <ItemTemplate>
                                        <asp:Image ID="Image1" runat="server" Visible='<%#Eval("pttype") = "VI" %>'
                                        AlternateText="VIP" ImageUrl="~/img/vip.png"></asp:Image>
                                        <asp:Image ID="Image2" runat="server" Visible='<%#Eval("pttype") = "VV" %>'
                                        AlternateText="VVIP" ImageUrl="~/img/vvip.png"></asp:Image> 
                                        <img id="imgPatFlag"  src='../img/treatindication.png' class="PatFlag"  <%# IIf(Eval("PTC_PTFLAG").ToString = "Y", "", "style='display:none;'") %> />                                          
                                    </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="ORGANISATION" HeaderText="Organisation"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                            <asp:BoundField DataField="Guardian" HeaderText="Guardian"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
                        </Columns>
                    </asp:GridView>
                </div>
            </div>
            <div>
                <div>
                <input type="checkbox" id="ptId" runat="server" tabindex="20" checked>
      
                <input type="checkbox" id="ptName" runat="server" tabindex="20" 
                    checked>
           
                <input type="checkbox" id="ptGender" runat="server"  tabindex="20" 
                    checked>
          
                <input type="checkbox" id="ptDbo" runat="server" tabindex="20" checked>
     
                <input type="checkbox" id="ptAdd" runat="server" tabindex="20" 
                    checked>
          
                <input type="checkbox" id="ptPh" runat="server" tabindex="20" checked>
      
                <input type="checkbox" id="ptMob" runat="server" tabindex="20" checked> 
          
                <input type="checkbox" id="ptEmail" runat="server" tabindex="20" checked>
       
                <input type="checkbox" id="ptEid" runat="server" tabindex="20">
           
                <input type="checkbox" id="ptBg" runat="server" tabindex="20">
      
                <input type="checkbox" id="ptOcu" runat="server" tabindex="20">
            
                <input type="checkbox" id="ptRelg" runat="server" tabindex="20">
      
                <input type="checkbox" id="ptReg" runat="server" tabindex="20">
      
                <input type="checkbox" id="ptLasdoc" runat="server" tabindex="20" checked>
       
                <input type="checkbox" id="ptLocAdd" runat="server" tabindex="20">
       
                <input type="checkbox" id="ptNat" runat="server" tabindex="20" checked>
        
                <input type="checkbox" id="ptnaid" runat="server" tabindex="20" checked>
       
                <input type="checkbox" id="ptOrg" runat="server" tabindex="20">
      
                <input type="checkbox" id="chkGuardian" runat="server" tabindex="20">
             
                        <ul id="btndivok" runat="server" class="ftr_btn" visible="true">
                            <li>
                                <button id="btnOK" runat="server" class="NewButton" type="submit" style="position: absolute;
                                    right: 10px; top: 7px; width: 50px;">
                                    OK
                                </button>
                            </li>
                        </ul>
                    </div>
                </div>
            </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btnPatientSearch" EventName="Click" />
            <asp:AsyncPostBackTrigger ControlID="btnClear" EventName="ServerClick" />
        </Triggers>
    </asp:UpdatePanel>
        <div id="divdemmy" runat="server" style="height: 20px; position: fixed; bottom: 23px;
            text-align: center; width: 100%; display: none;">
            <ul id="btnDiv" runat="server" class="ftr_btn" style="border-top: 0px; text-align: right;
                padding: 8px; background-color: #e4e4e4;">
                <li>
                    <input type="button" id="btnViewColumn" runat="server" class="NewButton" value="Change Column Visibility"
                        title="Click to Show/Hide Columns" /></li>
                <li>
                    <input type="button" id="btnExportExcel" runat="server" class="NewButton" value="Export to Excel"
                        title="Click to Download as Excel" />
                </li>
                <li>
                    <input type="button" id="imgViewSearch" runat="server" class="NewButton" style="width: 70px;"
                        value="Back" title="Back to Search Screen" />
                </li>
            </ul>
        </div>
    <asp:GridView runat="server" ID="grddummypsearch" CssClass="CommonTable dataTable grdPatient"
        BorderStyle="None" CellSpacing="0" CellPadding="4" AllowPaging="true" AutoGenerateColumns="false"
        PageSize="10" GridLines="None" Width="100%" style="display:none;">
        <RowStyle Height="25px" />
        <PagerSettings Mode="NumericFirstLast" FirstPageText="First" NextPageText="Next"
            PreviousPageText="Prev." LastPageText="Last" />
        <PagerStyle CssClass="pgr" />
        <Columns>
            <asp:TemplateField HeaderText="Sl#" HeaderStyle-HorizontalAlign="Left">
                <ItemTemplate>
                    <%#Convert.ToString(Container.DataItemIndex+1) %>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="PT_NO" HeaderText="Patient ID"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:TemplateField HeaderText="Patient Name" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                ItemStyle-CssClass="PInfoTd">
                <ItemTemplate>
                    <asp:Label runat="server" ID="PTC_PTNAME" Text='<%#Server.HtmlEncode(Convert.ToString(Eval("Salutation").ToString().Replace(".","") & ". " & Eval("PTC_PTNAME")))%>'></asp:Label>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="PTC_SEX" HeaderText="Gender"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:BoundField DataField="PTD_DOB" HeaderText="DOB"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:TemplateField HeaderText="Address" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                ItemStyle-CssClass="PInfoTd">
                <ItemTemplate>
                    <label>
                        <%# Server.HtmlEncode(Eval("PtAddress").ToString().Trim().TrimEnd(","))%></label>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="PTC_LOPHONE" HeaderText="Phone"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:BoundField DataField="PTC_MOBILE" HeaderText="Mobile No"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:BoundField DataField="PTC_EMAIL" HeaderText="Email"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:BoundField DataField="PTC_NATIONALITY" HeaderText="Nationality"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:BoundField DataField="PTC_CIVILCARDNO" HeaderText="National ID"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
            <asp:TemplateField HeaderText="Local Address" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
                ItemStyle-CssClass="PInfoTd">
                <ItemTemplate>
                    <label>
                        <%# Server.HtmlEncode(Eval("PtLocalAddress").ToString().Trim().TrimEnd(","))%></label>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="EmployeeID" HeaderText="EmployeeID"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:BoundField DataField="BLOODGROUP" HeaderText="Blood Group"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:BoundField DataField="Occupation" HeaderText="Occupation"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:BoundField DataField="Religion" HeaderText="Religion"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:BoundField DataField="Region" HeaderText="Region"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:TemplateField HeaderText="Last Visited Doctor" HeaderStyle-HorizontalAlign="Left"
                ItemStyle-HorizontalAlign="Left" ItemStyle-CssClass="PInfoTd">
                <ItemTemplate>
                    <asp:Label runat="server" ID="LastVisitedDoctor" Text='<%#Server.HtmlEncode(Convert.ToString(Eval("LastVisitedDoctor")))%>'></asp:Label>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Info" ItemStyle-HorizontalAlign="Left">
                <ItemTemplate>
                    <asp:Label runat="server" ID="lbl1" Visible='<%#Eval("pttype") = "VI" %>' Text="VIP"></asp:Label>
                    <asp:Label runat="server" ID="lbl2" Visible='<%#Eval("pttype") = "VV" %>' Text="VVIP"></asp:Label>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="ORGANISATION" HeaderText="Organisation"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
            <asp:BoundField DataField="Guardian" HeaderText="Guardian"
                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" Visible="false" />
        </Columns>
    </asp:GridView>
    </form>
</body>
</html>
