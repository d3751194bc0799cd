<%@ Page Language="VB" AutoEventWireup="false" CodeFile="PackageHistory.aspx.vb" Inherits="PP_PackageHistory" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="head">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>|| Patient Portal ||</title>
    <link href="css/inner_css.css" rel="stylesheet" type="text/css" />
    <link href="css/responsive.css" rel="stylesheet" type="text/css" />
    <link href="CSS/buttons.css" rel="stylesheet" type="text/css" />
    <meta name="viewport" content="width=device-width, initial-scale=1">
    <script src="../Scripts/jquery-1.10.2.min.js" type="text/javascript"></script>
    <script type="text/javascript">
        // Shows a message of the given type, such as info, below the bookings.
        function ShowError(type, message) {
            $('#divMessage').attr('class', type).text(message).show();
        }
        // The UpdatePanel replaces its content on each partial postback, so the handlers are
        // bound through the document. A row's inputs carry a row suffix in their ids.
        $(document).on('click', '.ActionButton.cancel', function () {
            var row = $(this).closest('tr');
            $('#hidpbslno').val(row.find('input[id*="hidPbcslno"]').val());
            $('#hidprslno').val(row.find('input[id*="hidPrslno"]').val());
            $('#hidnewpat').val(row.find('input[id*="hidnewpat"]').val());
            $('#btndummy').click();
        });
        $(document).on('change', '#cmbPatient', function () {
            $('#hidMemberslno').val($(this).find('option:selected').data('memberid'));
            $('#btndummy1').click();
        });
    </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="UpdateProgress1" runat="server" AssociatedUpdatePanelID="UpdatePanel1">
        <ProgressTemplate>
                    
            <div class="divLoadStatus" style="top: 40px">
                Loading...
            </div>               
        </ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <div class="content_box">
                <h2>
                    Package History</h2>
                <div class="option_box" runat="server" id="divHospital">
                    <p>
                        Hospital</p>
                    <asp:DropDownList ID="cmbHospital" class="input_option" runat="server" AutoPostBack="true">
                    </asp:DropDownList>
                </div>
                <div class="option_box">
                    <p>
                        Patient</p>
                    <asp:DropDownList ID="cmbPatient" class="input_option" runat="server">
                    </asp:DropDownList>
                </div>
                <input id="hidpbslno" type="hidden" runat="server" />
                <input id="hidprslno" type="hidden" runat="server" />
                <input id="hidnewpat" type="hidden" runat="server" />
                <input id="hidMemberslno" type="hidden" runat="server" />
                <asp:Repeater ID="rptList" runat="server">
                    <HeaderTemplate>
                        <table border="0" cellspacing="0" cellpadding="0">
                            <thead>
                                <tr style="background-image: url('img/menu_bg.png'); background-repeat: repeat-x;">
                                    <th style="color: #333;">
                                        Sno.
                                    </th>
                                    <th style="color: #333;">
                                        Package
                                    </th>
                                    <th style="color: #333;">
                                        Booking Date
                                    </th>
                                    <th style="color: #333;">
                                        Patient
                                    </th>
                                    <th style="color: #333;">
                                        Status
                                    </th>
                                    <th style="color: #333;">
                                        Action
                                    </th>
                                </tr>
                            </thead>
                    </HeaderTemplate>
                    <ItemTemplate>
                        <tr bgcolor="#fcfcfc">
                            <td>
                                <%#Convert.ToString(Container.ItemIndex + 1)%>
                                <input id="hidPbcslno" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PBC_SLNO"))%>' />
                                <input id="hidPrslno" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PR_SLNO"))%>' />
                                <input id="hidnewpat" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PTC_NEWPATIENT"))%>' />
                                <input id="hidcancel" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PBC_CANCEL"))%>' />
                            </td>
                            <td>
                                <%#Convert.ToString(StrConv(Container.DataItem("PPC_PACKAGEPORTALNAME"), VbStrConv.ProperCase))%>
                            </td>
                            <td>
                                <%#Convert.ToString(DataBinder.Eval(Container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"))%>
                                <input id="hidBookDt" type="hidden" runat="server" value='<%#Convert.ToString(DataBinder.Eval(Container.DataItem,"PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"))%>' />
                            </td>
                            <td>
                                <%#Convert.ToString(Container.DataItem("SAC_ALIAS").ToString.TrimEnd(".") + "." + StrConv(Container.DataItem("PTC_PTNAME"), VbStrConv.ProperCase))%>
                            </td>
                            <td style="width: 5%;">
                                <%#Convert.ToString(If((Container.DataItem("PBC_CANCEL") = "N"), "<span class='Legend LGBorder Visit' style='padding: 4px;'><b>Active</b></span>", "<span class='Legend LGBorder Cancel' style='padding: 4px;'><b>Cancelled</b></span>"))%>
                            </td>
                            <td>
                                <div id="btnupdatecontact" runat="server" class="ActionButton cancel" style="text-transform: capitalize;" visible='<%#If(Container.DataItem("BILLSTAT") = "BL", "false", "true")%>'>
                                    Cancel &nbsp;<img src="img/No.png" width="20" alt="" /></div>
                            </td>
                        </tr>
                    </ItemTemplate>
                    <AlternatingItemTemplate>
                        <tr bgcolor="#f5f5f5">
                            <td>
                                <%#Convert.ToString(Container.ItemIndex + 1)%>
                                <input id="hidPbcslno" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PBC_SLNO"))%>' />
                                <input id="hidPrslno" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PR_SLNO"))%>' />
                                <input id="hidnewpat" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PTC_NEWPATIENT"))%>' />
                                <input id="hidcancel" type="hidden" runat="server" value='<%#Convert.ToString(Container.DataItem("PBC_CANCEL"))%>' />
                            </td>
                            <td>
                                <%#Convert.ToString(StrConv(Container.DataItem("PPC_PACKAGEPORTALNAME"), VbStrConv.ProperCase))%>
                            </td>
                            <td>
                                <%#Convert.ToString(DataBinder.Eval(Container.DataItem, "PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"))%>
                                <input id="hidBookDt" type="hidden" runat="server" value='<%#Convert.ToString(DataBinder.Eval(Container.DataItem,"PBD_BOOKINGDATE", "{0:dd/MM/yyyy}"))%>' />
                            </td>
                            <td>
                                <%#Convert.ToString(Container.DataItem("SAC_ALIAS").ToString.TrimEnd(".") + "." + StrConv(Container.DataItem("PTC_PTNAME"), VbStrConv.ProperCase))%>
                            </td>
                            <td style="width: 5%;">
                                <%#Convert.ToString(If((Container.DataItem("PBC_CANCEL") = "N"), "<span class='Legend LGBorder Visit' style='padding: 4px;'><b>Active</b></span>", "<span class='Legend LGBorder Cancel' style='padding: 4px;'><b>Cancelled</b></span>"))%>
                            </td>
                            <td>
                                <div id="btnupdatecontact" runat="server" class="ActionButton cancel" style="text-transform: capitalize;" visible='<%#If(Container.DataItem("BILLSTAT") = "BL", "false", "true")%>'>
                                    Cancel &nbsp;<img src="img/No.png" width="20" alt="" /></div>
                            </td>
                        </tr>
                    </AlternatingItemTemplate>
                    <FooterTemplate>
                        </table>
                    </FooterTemplate>
                </asp:Repeater>
                <div id="divMessage" style="display: none;"></div>
            </div>
            <div id="BodyCover" style="display: none; position: fixed; top: 0; left: 0; width: 100%; height: 100%; background-color: #000; opacity: 0.3; z-index: 100;"></div>
            <div id="AppDialog01" style="display: none; position: fixed; top: 40%; left: 50%; width: 200px; margin-left: -100px; padding: 10px; background-color: #fff; text-align: center; z-index: 101;">
                Please wait...</div>
                <input type="button" id="btndummy" runat="server" style="display: none;" />
            <input type="button" id="btndummy1" runat="server" style="display: none;" />
        </ContentTemplate>
    </asp:UpdatePanel>
    </form>
</body>
</html>
