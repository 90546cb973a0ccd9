Namespace POSMySQL.POSControl
    Public Class CDBUtil
        ''' <summary>Opens a connection to the database named by the POSMySQL setting in Web.config.</summary>
        Public Function EstablishConnection() As OdbcConnection
            Dim objCnn As New OdbcConnection(ConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function
    End Class
End Namespace
