Namespace DbUtilsModule

    Public Class DbUtils

        Public Shared Function FormatDate(ByVal value As Date) As String
            ' Invariant culture keeps this yyyy-MM-dd text the same under any server culture.
            Return value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

        Public Shared Function GetTable(ByVal cmd As MySqlCommand) As DataTable
            Dim dt As New DataTable
            Dim da As New MySqlDataAdapter(cmd)
            ' Fill opens a closed connection for the call and closes it again.
            da.Fill(dt)
            Return dt
        End Function

    End Class

End Namespace
