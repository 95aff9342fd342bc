Namespace POSMySQL.POSControl

    Public Class CDBUtil

        Public Function EstablishConnection() As MySqlConnection
            ' The connection string named POS comes from the application's configuration; the
            ' connection is returned open, so the caller closes or disposes it.
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POS").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

    End Class

End Namespace

Namespace POSMySQL.GlobalFunctions

    Public Class FormatText
    End Class

    Public Class MyDateTime

        Public Function CurrentDateTime() As String
            ' Server local time, 24-hour clock, invariant digits.
            Return Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
