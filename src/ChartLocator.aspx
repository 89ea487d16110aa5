<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="ChartLocator.aspx.vb" Inherits="MRD_ChartLocator" %>

<!DOCTYPE html>
<html>
<head>
    <title>Chart Locator</title>
    <script src="Scripts/jquery-1.10.2.min.js"></script>
    <script>
        // Locates the typed number: btnloadgraph posts back through the update panel.
        function enterkeypress() { $('#btnloadgraph').click(); }
        function ShowError(title, message) { $('#divError').text(title + ': ' + message); }
        $(document).on('keypress', '#txtPatientID', function (e) {
            if (e.which == 13) { enterkeypress(); return false; }
        });
        // A previous chart-out date loads its movement into the frame.
        $(document).on('click', '#tblprev div', function () {
            $('#hdnoutdate').val($(this).find('#hdnprevdate').val());
            $('#hdnVscSlno').val($(this).find('#hdnvisitno').val());
            $('#hdnipop').val($(this).find('#hdnchctype').val());
            $('#hdnrefno').val($(this).find('#hdnchkinslno').val());
            $('#tblprev div').removeClass('selectdate');
            $(this).addClass('selectdate');
            $('#btnprevload').click();
        });
    </script>
    <style>
        .selectdate { background-color: #cfe3ff; border-left: 4px solid #2a6ebb; }
        .SubText { font-size: 16px; }
        .LGBorder { padding: 4px; }
    </style>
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
                    <button type="button" id="btnClear" runat="server" onclick="location.href = location.pathname">Clear</button>
                </div>
                <div id="divError" style="color:red"></div>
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
        <%-- Refreshed by Locate alone, so that a picked date stays marked. --%>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server" UpdateMode="Conditional">
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="btnloadgraph" />
            </Triggers>
            <ContentTemplate>
                <div id="divprevdate" runat="server" style="margin-top:100px"></div>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
