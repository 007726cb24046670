Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Reads and saves the lines/tubes care items and their statuses per activity.
    ''' </summary>
    Public Class NurseStationBLL

        Private Function Connection() As NpgsqlConnection
            Return New NpgsqlConnection(ConfigurationManager.ConnectionStrings("NurseStation").ConnectionString)
        End Function

        Private Function Fill(ByVal command As NpgsqlCommand) As DataTable
            Dim dataTab As New DataTable
            Using fillConnection As NpgsqlConnection = Connection(), adapter As New NpgsqlDataAdapter(command)
                command.Connection = fillConnection
                adapter.Fill(dataTab)
            End Using
            Return dataTab
        End Function

        ''' <summary>
        ''' One row for each line or tube that has care items, in the order they were first entered.
        ''' </summary>
        Public Function GetLineDesc() As DataTable
            Return Fill(New NpgsqlCommand("SELECT ltc_maindesc FROM nurse_linetube GROUP BY ltc_maindesc ORDER BY MIN(ltn_slno)"))
        End Function

        ''' <summary>
        ''' The care items of a line with the status saved for the activity, "N" where none was saved.
        ''' </summary>
        Public Function GetLineTubeDetl(ByVal line As String, ByVal activity As String) As DataTable
            Dim command As New NpgsqlCommand("SELECT t.ltn_slno, t.ltc_subdesc, t.ltd_entdate, COALESCE(s.lac_status, 'N') AS lac_status " &
                "FROM nurse_linetube t LEFT JOIN nurse_linetube_sett s ON s.ltn_slno = t.ltn_slno AND s.lac_activity = @activity " &
                "WHERE t.ltc_maindesc = @line ORDER BY t.ltn_slno")
            command.Parameters.AddWithValue("line", line)
            command.Parameters.AddWithValue("activity", activity)
            Return Fill(command)
        End Function

        ''' <summary>
        ''' Stores every status in one transaction, each replacing the one saved before for the same
        ''' item and activity. Returns False, with nothing stored, when the database refuses a row.
        ''' </summary>
        Public Function SaveLineTubeDe(ByVal settings As List(Of NurseLineTubeSett)) As Boolean
            Using saveConnection As NpgsqlConnection = Connection()
                saveConnection.Open()
                Using transaction As NpgsqlTransaction = saveConnection.BeginTransaction()
                    Try
                        For Each sett As NurseLineTubeSett In settings
                            Using command As New NpgsqlCommand("INSERT INTO nurse_linetube_sett (ltn_slno, lac_activity, lan_order, lac_status, lad_entdate, ltc_maindesc) " &
                                "VALUES (@slno, @activity, @order, @status, @entdate, @maindesc) ON CONFLICT (ltn_slno, lac_activity) DO UPDATE " &
                                "SET lan_order = EXCLUDED.lan_order, lac_status = EXCLUDED.lac_status, lad_entdate = EXCLUDED.lad_entdate, ltc_maindesc = EXCLUDED.ltc_maindesc",
                                saveConnection, transaction)
                                command.Parameters.AddWithValue("slno", sett.ltn_slno)
                                command.Parameters.AddWithValue("activity", sett.lac_activity)
                                command.Parameters.AddWithValue("order", sett.lan_order)
                                command.Parameters.AddWithValue("status", sett.ltc_status)
                                command.Parameters.AddWithValue("entdate", sett.lad_entdate)
                                command.Parameters.AddWithValue("maindesc", sett.ltc_maindesc)
                                command.ExecuteNonQuery()
                            End Using
                        Next
                        transaction.Commit()
                        Return True
                    Catch ex As PostgresException
                        ' The transaction is rolled back when it is disposed uncommitted.
                        Return False
                    End Try
                End Using
            End Using
        End Function

    End Class

End Namespace
