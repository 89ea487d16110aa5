<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="TrackChart.aspx.vb" Inherits="MRD_TrackChart" %>

<!DOCTYPE html>
<html>
<head>
    <title>Track Chart</title>
    <style>
        .box { display: inline-block; vertical-align: top; width: 180px; margin: 4px; padding: 8px; border: 1px solid #cacaca; }
    </style>
</head>
<body>
    <div id="divNoData" runat="server">No data available to track chart</div>
    <div id="divMovement" runat="server">
        <div class="box">Out of MRD<br /><b id="lblOut" runat="server"></b></div>
        <div class="box">Issued for<br /><b id="lblFor" runat="server"></b></div>
        <div class="box">Location<br /><b id="lblLocation" runat="server"></b></div>
        <div class="box">Back in MRD<br /><b id="lblIn" runat="server"></b></div>
    </div>
</body>
</html>
