<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="ChartLocator.aspx.vb" Inherits="MRD_ChartLocator" %>

<!DOCTYPE html>
<html>
<head>
    <title>Chart Locator</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdateProgress ID="updateProgress1" runat="server">
            <ProgressTemplate>Loading...</ProgressTemplate>
        </asp:UpdateProgress>
        <asp:UpdatePanel ID="updatepnl" runat="server">
            <ContentTemplate>
                <div>
                    Patient No <input type="text" id="txtPatientID" runat="server" autocomplete="off" />
                    Name <input type="text" id="txtPatientName" runat="server" readonly="readonly" />
                    Age <input type="text" id="txtAge" runat="server" readonly="readonly" />
                    <input type="hidden" id="hidYearAge" runat="server" />
                    Gender <input type="text" id="txtGender" runat="server" readonly="readonly" />
                    Mobile <input type="text" id="txtMobile" runat="server" readonly="readonly" />
                    <input type="hidden" id="hidAddress1" runat="server" />
                    Address <textarea id="txtAddress" runat="server" readonly="readonly"></textarea>
                    <button type="button" id="btnClear" runat="server">Clear</button>
                </div>
                <table>
                    <tr><td>Patient No</td><td><div id="divLbl_pId" runat="server"></div></td></tr>
                    <tr><td>Gender</td><td><div id="divLbl_gender" runat="server"></div></td></tr>
                    <tr><td>Location</td><td><div id="divLbl_chartocation" runat="server"></div></td></tr>
                    <tr><td>Chart Out</td><td><div id="divLbl_chartoutdate" runat="server"></div></td></tr>
                    <tr><td>Chart In</td><td><div id="divLbl_chartindate" runat="server"></div></td></tr>
                    <tr><td>Name</td><td><div id="divLbl_PatientName" runat="server"></div></td></tr>
                </table>
                <input type="hidden" id="hdnptno" runat="server" />
                <input type="hidden" id="hdnrefno" runat="server" />
                <input type="hidden" id="hdnoutdate" runat="server" />
                <input type="hidden" id="hdnipop" runat="server" />
                <input type="hidden" id="hdnVscSlno" runat="server" />
                <input type="button" id="btnloadgraph" runat="server" style="display:none" />
                <input type="button" id="btnprevload" runat="server" style="display:none" />
                <label id="LblConStatus" runat="server"></label>
                <div id="DivPatTackDiagram" runat="server">
                    <iframe id="iFrameGraphPage" runat="server" style="width:100%;height:300px;border:0"></iframe>
                </div>
            </ContentTemplate>
        </asp:UpdatePanel>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <div id="divprevdate" runat="server" style="margin-top:100px"></div>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
