' Looks up a patient's chart by patient number, shows the chart's in/out dates, location and
' demographics, and points an iframe at TrackChart.aspx to draw the chart's movement. btnloadgraph
' runs FillPatientdetails, which clears the page, reads the first row of chart details into labels
' and hidden fields, and builds an HTML list of previous chart-out dates. The iframe URL is then
' built from those hidden fields. Because the hidden fields carry this state across postbacks,
' btnprevload can rebuild the iframe URL without another lookup. When the page is opened with
' callfrom=List, the patient number arrives in the query string and the client function
' enterkeypress is run on document ready.
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Globalization
Imports System.Web

Partial Public Class MRD_ChartLocator
    Inherits System.Web.UI.Page

#Region " Declaration "

#End Region

#Region " Page Events "

    ''' <summary>
    ''' The first-request block prefills the ID and hides Clear only for the List caller, while the
    ''' consult-status label starts hidden for every caller.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            txtPatientID.Focus()
            If Request("callfrom") = "List" Then
                txtPatientID.Value = Request("ptno")
                btnClear.Visible = False
                RunScript("enterkeypress();", True)
            End If
            LblConStatus.Visible = False
        End If
        ' This runs on every request, postbacks included, because a property changed by script is
        ' not posted back, so the textbox would become editable again after each postback.
        If Request("callfrom") = "List" Then

            RunScript("$('#txtPatientID').prop('disabled', true);", True)

        End If
    End Sub

#End Region

#Region "Function "

    ''' <summary>
    ''' With addScriptTag the script is wrapped to run on document ready. The key combines the
    ''' current second with an Rnd value so that several blocks registered in one request usually
    ''' get distinct keys, since a repeated key for the same type is not registered again.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Only loads the iframe when a check-in reference exists; every hidden value is URL-encoded
    ''' and callfrom is fixed to trackchart.
    ''' </summary>
    Sub DrawTrackingDiagram()
        If hdnrefno.Value <> "" Then
            iFrameGraphPage.Attributes.Add("src", "../MRD/TrackChart.aspx?refno=" + HttpUtility.UrlEncode(hdnrefno.Value) + "&ptno=" + HttpUtility.UrlEncode(hdnptno.Value) + "&callfrom=trackchart" + "&type=" + HttpUtility.UrlEncode(hdnipop.Value) + "&Outdate=" + HttpUtility.UrlEncode(hdnoutdate.Value) + "&Ipno=" + HttpUtility.UrlEncode(hdnVscSlno.Value))
        End If
    End Sub
#End Region

#Region "Button Events"
    ''' <summary>
    ''' Reloads everything for the typed patient number: on success the iframe shows the chart
    ''' track, on failure a warning is shown and the page is emptied.
    ''' </summary>
    Protected Sub btnloadgraph_ServerClick(sender As Object, e As EventArgs) Handles btnloadgraph.ServerClick
        hdnrefno.Value = ""
        If FillPatientdetails() Then
            ' A lookup can succeed with a null CMC_CHECKINSLNO; the iframe is then still loaded
            ' with an empty refno in the same URL shape.
            If hdnrefno.Value <> "" Then
                DrawTrackingDiagram()
            Else
                iFrameGraphPage.Attributes.Add("src", "../MRD/TrackChart.aspx?refno=" + HttpUtility.UrlEncode(hdnrefno.Value) + "&ptno=" + HttpUtility.UrlEncode(hdnptno.Value) + "&callfrom=trackchart" + "&type=" + HttpUtility.UrlEncode(hdnipop.Value) + "&Outdate=" + HttpUtility.UrlEncode(hdnoutdate.Value) + "&Ipno=" + HttpUtility.UrlEncode(hdnVscSlno.Value))
            End If
        Else
            RunScript("ShowError('Warning','No data available to track chart')", True)

            ' Clearing also empties the iframe src, so no stale track stays visible.
            clear()
            txtPatientID.Value = ""
        End If
        ' Registered in every outcome, so the last row of the previous-date table gets the
        ' selectdate class once the page is ready.
        RunScript(" $('#tblprev tr:last div').addClass('selectdate');", True)
    End Sub

    ''' <summary>
    ''' Rebuilds the iframe from whatever the hidden fields hold in this postback, with no database
    ''' lookup; with an empty refno the caller marker becomes trackchartprev instead of trackchart.
    ''' </summary>
    Protected Sub btnprevload_ServerClick(sender As Object, e As EventArgs) Handles btnprevload.ServerClick
        If hdnrefno.Value <> "" Then
            DrawTrackingDiagram()
        Else

            iFrameGraphPage.Attributes.Add("src", "../MRD/TrackChart.aspx?refno=" + HttpUtility.UrlEncode(hdnrefno.Value) + "&ptno=" + HttpUtility.UrlEncode(hdnptno.Value) + "&callfrom=trackchartprev" + "&type=" + HttpUtility.UrlEncode(hdnipop.Value) + "&Outdate=" + HttpUtility.UrlEncode(hdnoutdate.Value) + "&Ipno=" + HttpUtility.UrlEncode(hdnVscSlno.Value))
        End If
    End Sub
    ''' <summary>
    ''' Resets every display field, hidden field, the iframe and the previous-date list, and hides
    ''' the consult status; it always returns True.
    ''' </summary>
    Function clear() As Boolean
        txtAddress.Value = ""
        txtAge.Value = ""
        txtGender.Value = ""
        txtMobile.Value = ""
        txtPatientName.Value = ""
        hdnptno.Value = ""
        hdnrefno.Value = ""
        hdnoutdate.Value = ""
        hdnipop.Value = ""
        hdnVscSlno.Value = ""

        iFrameGraphPage.Attributes("src") = ""
        divLbl_pId.InnerHtml = ""
        divLbl_PatientName.InnerHtml = ""
        divLbl_gender.InnerHtml = ""
        LblConStatus.Visible = False
        divLbl_chartoutdate.InnerHtml = ""
        divLbl_chartindate.InnerHtml = ""
        divLbl_chartocation.InnerHtml = ""
        divprevdate.InnerText = ""
        Return True
    End Function
    ''' <summary>
    ''' Returns True only when the ID is not empty and the chart lookup gives at least one row; any
    ''' exception returns False. Only the first row is read, and each column is copied only when not
    ''' DBNull, so missing values stay blank from clear.
    ''' </summary>
    Public Function FillPatientdetails() As Boolean
        Dim _PatientBAL As New PatientBLL
        Dim SearchTable As New DataTable
        Dim prevdate As New DataTable
        Dim objchartBLL As New ChartmovementBLL
        Dim objSettingsDTO As New MRDSettingsDto
        Dim objSettingsBll As New MRDSettingsBLL
        Dim patientNumber As String = ""
        Dim prevdateList As String = ""
        Try
            clear()
            If txtPatientID.Value <> "" Then
                ' The entered ID is normalized and written back to both the textbox and hdnptno,
                ' so later steps and the list query use the converted number.
                patientNumber = _PatientBAL.PatientNumberConvert(txtPatientID.Value)
                hdnptno.Value = patientNumber
                txtPatientID.Value = patientNumber
                objSettingsDTO = objSettingsBll.GetMRDSettngs()
                ' The LastEMRConsultation setting is passed to the lookup and also gates the
                ' consult-status label below.
                SearchTable = objchartBLL.LoadChartdetailsbyptno(patientNumber, objSettingsDTO.LastEMRConsultation)
                If SearchTable.Rows.Count > 0 Then
                    If DBNull.Value.Equals(SearchTable.Rows(0)("CHD_OUT")) = False Then
                        divLbl_chartoutdate.InnerText = SearchTable.Rows(0)("CHD_OUT").ToString()
                    End If
                    If DBNull.Value.Equals(SearchTable.Rows(0)("CHD_IN")) = False Then
                        divLbl_chartindate.InnerText = SearchTable.Rows(0)("CHD_IN").ToString()
                    End If

                    If DBNull.Value.Equals(SearchTable.Rows(0)("CMC_CHECKINSLNO")) = False Then
                        hdnrefno.Value = SearchTable.Rows(0)("CMC_CHECKINSLNO").ToString()
                    End If

                    If DBNull.Value.Equals(SearchTable.Rows(0)("PatientName")) = False Then
                        divLbl_PatientName.InnerText = SearchTable.Rows(0)("PatientName").ToString()
                        txtPatientName.Value = SearchTable.Rows(0)("PatientName").ToString()
                    End If
                    If DBNull.Value.Equals(SearchTable.Rows(0)("Location")) = False Then
                        divLbl_chartocation.InnerText = SearchTable.Rows(0)("Location").ToString()
                    End If

                    If DBNull.Value.Equals(SearchTable.Rows(0)("Gender")) = False Then
                        divLbl_gender.InnerText = SearchTable.Rows(0)("Gender").ToString()
                        txtGender.Value = SearchTable.Rows(0)("Gender").ToString()
                    End If
                    If DBNull.Value.Equals(SearchTable.Rows(0)("age")) = False Then

                        txtAge.Value = SearchTable.Rows(0)("age").ToString()
                    End If
                    If DBNull.Value.Equals(SearchTable.Rows(0)("chc_type")) = False Then
                        hdnipop.Value = SearchTable.Rows(0)("chc_type").ToString()
                    End If
                    If DBNull.Value.Equals(SearchTable.Rows(0)("vsc_slno")) = False Then
                        hdnVscSlno.Value = SearchTable.Rows(0)("vsc_slno").ToString()
                    End If
                    divLbl_pId.InnerText = hdnptno.Value
                    ' The status is shown only when the setting is on and EMRCONSULT is not null;
                    ' "Y" reads Online and any other value Offline.
                    If DBNull.Value.Equals(SearchTable.Rows(0)("EMRCONSULT")) = False And objSettingsDTO.LastEMRConsultation = True Then

                        LblConStatus.Visible = True
                        LblConStatus.InnerHtml = IIf(SearchTable.Rows(0)("EMRCONSULT").ToString() = "Y", "Last Consult : Online", "Last Consult : Offline")

                    End If
                    ' Previous dates are queried with the trimmed textbox, which already holds the
                    ' converted number.
                    prevdate = objchartBLL.PreviousChartoutDates(txtPatientID.Value.Trim())
                    If prevdate.Rows.Count > 0 Then
                        Dim chcType As String
                        prevdateList = "<table style='margin-top:-78px;'><tr style=''><td><h1 class='SubText'>Previous Chart Out Date </h1></td></tr></table><div id='divprev' class='LGBorder' style='border:1px solid rgb(202, 202, 202);color:black;overflow-y:auto'><table id='tblprev' style='margin-top: 0px;width: 100%;'>"
                        ' Each row shows the out date in 12-hour form (14:05 becomes 02:05 PM) and
                        ' keeps a 24-hour copy (14:05:00) plus visit number, type and check-in
                        ' number in hidden inputs; InvariantCulture keeps the format the same on
                        ' any server culture.
                        For m As Integer = 0 To prevdate.Rows.Count - 1
                            ' A null chc_type or chd_out makes this row throw, which the Catch
                            ' turns into a False result for the whole lookup.
                            chcType = prevdate.Rows(m).Item("chc_type")
                            prevdateList = prevdateList + "<tr ><td><div id='lblprevdate'><img id='imgicon' src='../Img/coutmrd.png' /><label  style='margin-left:5px;font-size:14px;cursor:pointer;' ><b>" & CDate(prevdate.Rows(m).Item("chd_out")).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture) & "</b></label></br><b style='margin-top: 5px;margin-left: 22px;'>(" & GetChartmovetype(chcType) & ")</b><input type='hidden' value='" & CDate(prevdate.Rows(m).Item("chd_out")).ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "' id='hdnprevdate' /> "
                            prevdateList = prevdateList + "<input type='hidden' value='" & HttpUtility.HtmlEncode(prevdate.Rows(m).Item("vsc_slno")) & "' id='hdnvisitno' /> <input type='hidden' value='" & HttpUtility.HtmlEncode(prevdate.Rows(m).Item("chc_type")) & "' id='hdnchctype' />"
                            prevdateList = prevdateList + "<input type='hidden' value='" & HttpUtility.HtmlEncode(prevdate.Rows(m).Item("cmc_checkinslno")) & "' id='hdnchkinslno' /> </div> </td></tr>"
                        Next
                        prevdateList = prevdateList + "</table></div>"
                        divprevdate.InnerHtml = prevdateList

                    End If

                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps a one-letter chart movement code to its label; any other code, including Nothing, gives
    ''' an empty string.
    ''' </summary>
    Public Function GetChartmovetype(ByVal type As String) As String
        Dim chartmovetype As String = ""
        If (type = "I") Then
            chartmovetype = "Admission"
        ElseIf (type = "V") Then
            chartmovetype = "Visit"
        ElseIf (type = "N") Then
            chartmovetype = "New Registration"
        ElseIf (type = "R") Then
            chartmovetype = "Direct Chart Issue"
        ElseIf (type = "A") Then
            chartmovetype = "Appointment"
        Else
            chartmovetype = ""
        End If

        Return chartmovetype
    End Function
#End Region


End Class
