Namespace BackOfficeClass.Configuration

    Public Class CCategory

        ' -999 means every product level (shop).
        Public Function GetProductLevel(ByVal productLevelID As Integer, ByVal objCnn As MySqlConnection) As DataTable
            Dim cmd As New MySqlCommand("SELECT ProductLevelID, ProductLevelName FROM productlevel " & _
                "WHERE @id = -999 OR ProductLevelID = @id ORDER BY ProductLevelName", objCnn)
            cmd.Parameters.AddWithValue("@id", productLevelID)
            Dim dt As New DataTable
            Dim da As New MySqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        End Function

    End Class

End Namespace
