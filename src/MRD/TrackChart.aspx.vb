Imports Cylaza.Mediware.CAS.Core
Imports System.Globalization

Partial Public Class MRD_TrackChart
    Inherits System.Web.UI.Page

#Region " Page Events "

    ''' <summary>
    ''' Shows the chart movement that the address names: by its check-in serial (refno) when one is
    ''' given, else by its chart-out time (Outdate). Without a match the patient's latest is shown.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objchartBLL As New ChartmovementBLL
        Dim movements As DataTable = objchartBLL.PreviousChartoutDates(Request("ptno"))
        Dim movement As DataRow = Nothing
        For Each row As DataRow In movements.Rows
            If If(Request("refno") <> "", row("cmc_checkinslno").ToString() = Request("refno"), CDate(row("chd_out")).ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture) = Request("Outdate")) Then
                movement = row
            End If
        Next
        If movement Is Nothing And movements.Rows.Count > 0 Then
            movement = movements.Rows(movements.Rows.Count - 1)
        End If
        divNoData.Visible = movement Is Nothing
        divMovement.Visible = movement IsNot Nothing
        If movement IsNot Nothing Then
            lblOut.InnerText = CDate(movement("chd_out")).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
            lblFor.InnerText = New MRD_ChartLocator().GetChartmovetype(Request("type")) & " " & Request("Ipno")
            lblLocation.InnerText = movement("location").ToString()
            lblIn.InnerText = If(DBNull.Value.Equals(movement("chd_in")), "not returned yet", CDate(movement("chd_in")).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture))
        End If
    End Sub

#End Region

End Class
