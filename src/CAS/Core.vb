Imports System.Configuration
Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    Public Class PatientBLL
        ''' <summary>
        ''' Returns the stored form of a typed patient number: trimmed and in upper case.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal patientNumber As String) As String
            ' " test1 " comes back as "TEST1"; ToUpper follows the current culture, and a Nothing
            ' argument throws before anything is returned.
            Return patientNumber.Trim().ToUpper()
        End Function
    End Class

    Public Class MRDSettingsBLL
        Public Function GetMRDSettngs() As MRDSettingsDto
            Dim settings As New MRDSettingsDto
            ' Only the first column of the first row is read, so mrdsettings must hold at least
            ' one row or Rows(0) throws; the Object value is converted to Boolean on assignment.
            settings.LastEMRConsultation = DataAccess.GetTable("SELECT lastemrconsultation FROM mrdsettings").Rows(0)(0)
            Return settings
        End Function
    End Class

    Public Class ChartmovementBLL
        ''' <summary>
        ''' The patient's chart movements, latest first. EMRCONSULT is NULL when the setting is off.
        ''' </summary>
        Public Function LoadChartdetailsbyptno(ByVal ptno As String, ByVal lastEMRConsultation As Boolean) As DataTable
            ' The CASE yields NULL unless @last is true, and age is whole years from dob at query
            ' time; the inner join drops movements whose ptno has no patient row.
            Return DataAccess.GetTable("SELECT m.chd_out, m.chd_in, m.cmc_checkinslno, p.patientname, m.location, p.gender, date_part('year', age(p.dob))::int AS age, m.chc_type, m.vsc_slno, CASE WHEN @last THEN p.emrconsult END AS emrconsult " &
                                       "FROM chartmovement m JOIN patient p ON p.ptno = m.ptno WHERE m.ptno = @ptno ORDER BY m.chd_out DESC",
                                       New NpgsqlParameter("ptno", ptno), New NpgsqlParameter("last", lastEMRConsultation))
        End Function

        ''' <summary>
        ''' The patient's chart-out rows, oldest first.
        ''' </summary>
        Public Function PreviousChartoutDates(ByVal ptno As String) As DataTable
            ' Ascending order puts the latest chart-out in the last row, which TrackChart's
            ' Page_Load takes when nothing in its address matches.
            Return DataAccess.GetTable("SELECT chc_type, chd_out, vsc_slno, cmc_checkinslno, location, chd_in FROM chartmovement WHERE ptno = @ptno ORDER BY chd_out",
                                       New NpgsqlParameter("ptno", ptno))
        End Function
    End Class

    Friend Module DataAccess
        Function GetTable(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim table As New DataTable
            ' Each call opens its own connection from the "MRD" connection string, and the Using
            ' blocks dispose it after Fill, so no connection outlives the call.
            Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("MRD").ConnectionString)
                Using command As New NpgsqlCommand(sql, connection)
                    command.Parameters.AddRange(parameters)
                    Using adapter As New NpgsqlDataAdapter(command)
                        adapter.Fill(table)
                    End Using
                End Using
            End Using
            Return table
        End Function
    End Module

End Namespace
