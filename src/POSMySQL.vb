Imports MySql.Data.MySqlClient

Namespace POSMySQL
    Public Class CDBUtil
        Public Function EstablishConnection() As MySqlConnection
            ' Reads the POSConnection string from configuration and returns the connection already
            ' open, so the caller must close it.
            Dim objCnn As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("POSConnection").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        Public Function List(ByVal strSQL As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim dt As New DataTable
            Dim objAdapter As New MySqlDataAdapter(strSQL, objCnn)
            ' Fill loads every row. A query that matches nothing yields a table with columns but
            ' no rows.
            objAdapter.Fill(dt)
            Return dt
        End Function
    End Class
End Namespace

Namespace POSMySQL.POSControl
    Public Class FormatClass
    End Class
End Namespace
