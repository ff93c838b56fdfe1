Public Class ClassDbFunctions

    'True when sDate is a date written exactly in sFormat; dtDate then holds it.
    Public Function ConvertToDate(ByVal sDate As String, ByRef dtDate As DateTime, ByVal sFormat As String) As Boolean
        Return DateTime.TryParseExact(sDate, sFormat, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dtDate)
    End Function

    'Runs sql on the EMR database with its values passed as @p0, @p1, ... and returns the rows it gives.
    Public Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using con As New Npgsql.NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            Using cmd As New Npgsql.NpgsqlCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                con.Open()
                Using reader As IDataReader = cmd.ExecuteReader()
                    dt.Load(reader)
                End Using
            End Using
        End Using
        Return dt
    End Function

End Class
