Namespace BackOfficeClass.Configuration

    Public Class CCategory

        ' -999 means every product level (shop).
        Public Function GetProductLevel(ByVal productLevelID As Integer, ByVal objCnn As MySqlConnection) As DataTable
            ' The one @id value serves both tests: -999 makes the first true for every row, so all
            ' levels come back; any other value keeps only rows with that ProductLevelID.
            Dim cmd As New MySqlCommand("SELECT ProductLevelID, ProductLevelName FROM productlevel " & _
                "WHERE @id = -999 OR ProductLevelID = @id ORDER BY ProductLevelName", objCnn)
            cmd.Parameters.AddWithValue("@id", productLevelID)
            Return DbUtilsModule.DbUtils.GetTable(cmd)
        End Function

    End Class

End Namespace
