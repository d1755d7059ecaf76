' Stand-in for the POS product's data-access library (POSMySQL.POSControl), which can't be had:
' only the members the page calls, over ODBC with the "POS" connection string of Web.config.
Namespace POSMySQL.POSControl
  Public Class CDBUtil
    ''' <summary>
    ''' This gives a connection with the configured connection string. List opens and closes it.
    ''' </summary>
    Public Function EstablishConnection() As Odbc.OdbcConnection
      Return New Odbc.OdbcConnection(Configuration.ConfigurationManager.ConnectionStrings("POS").ConnectionString)
    End Function

    ''' <summary>
    ''' This runs the SQL on the given connection and returns its rows.
    ''' </summary>
    Public Function List(ByVal SQL As String, ByVal Connection As Odbc.OdbcConnection) As DataTable
      Dim dt As New DataTable
      Using da As New Odbc.OdbcDataAdapter(SQL, Connection)
        da.Fill(dt)
      End Using
      Return dt
    End Function
  End Class
End Namespace
