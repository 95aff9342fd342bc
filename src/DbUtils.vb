Namespace DbUtilsModule

    Public Class DbUtils

        Public Shared Function FormatDate(ByVal value As Date) As String
            Return value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
