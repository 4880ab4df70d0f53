Imports System.Data.SqlClient
''' <summary>
''' The statements behind the database tree, the data grid, the schema list and the text view,
''' one statement a method.
''' </summary>
Public Class DatabaseHelper

    Public Function GetDatabases(ByVal Cn As SqlConnection) As DataSet
        Return Fill("SELECT name FROM master.dbo.sysdatabases ORDER BY name", Cn)
    End Function

    Public Function GetTables(ByVal DatabaseName As String, ByVal Cn As SqlConnection) As DataSet
        Return Fill("SELECT TABLE_NAME FROM " & QuoteName(DatabaseName) _
            & ".INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_NAME", Cn)
    End Function

    Public Function GetViews(ByVal DatabaseName As String, ByVal Cn As SqlConnection) As DataSet
        Return Fill("SELECT TABLE_NAME FROM " & QuoteName(DatabaseName) _
            & ".INFORMATION_SCHEMA.VIEWS ORDER BY TABLE_NAME", Cn)
    End Function

    Public Function GetStoredProcedures(ByVal DatabaseName As String, ByVal Cn As SqlConnection) As DataSet
        Return Fill("SELECT ROUTINE_NAME FROM " & QuoteName(DatabaseName) _
            & ".INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_TYPE = 'PROCEDURE' ORDER BY ROUTINE_NAME", Cn)
    End Function

    ''' <summary>
    ''' Runs on its own connection, since the tree loader may still be using ConnectionInfo.Cn.
    ''' AddWithKey brings each column's max length and allow nulls from the server.
    ''' </summary>
    Public Function GetTableData(ByVal Database As String, ByVal TableName As String) As DataSet
        Using cn As New SqlConnection(ConnectionString(ConnectionInfo.ServerName, _
            ConnectionInfo.UID, ConnectionInfo.Password, Database))
            Return Fill("SELECT * FROM " & QuoteName(TableName), cn, MissingSchemaAction.AddWithKey)
        End Using
    End Function

    ''' <summary>
    ''' sp_helptext returns the definition one line a row, each keeping its line end.
    ''' </summary>
    Public Function GetStoredProcedureText(ByVal DatabaseName As String, ByVal ProcName As String) As String
        Using cn As New SqlConnection(ConnectionString(ConnectionInfo.ServerName, _
            ConnectionInfo.UID, ConnectionInfo.Password, DatabaseName))
            Dim cmd As New SqlCommand("sp_helptext", cn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add("@objname", SqlDbType.NVarChar, 776).Value = ProcName
            cn.Open()
            Dim text As New System.Text.StringBuilder
            Using rdr As SqlDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    text.Append(rdr.GetString(0))
                End While
            End Using
            Return text.ToString
        End Using
    End Function

    Friend Shared Function ConnectionString( _
        ByVal Server As String, _
        ByVal UID As String, _
        ByVal Password As String, _
        ByVal Database As String _
        ) As String
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = Server
        builder.UserID = UID
        builder.Password = Password
        builder.InitialCatalog = Database
        Return builder.ConnectionString
    End Function

    ''' <summary>
    ''' Brackets a name for use in a statement, doubling any ] inside it.
    ''' </summary>
    Private Function QuoteName(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function

    Private Function Fill( _
        ByVal Sql As String, _
        ByVal Cn As SqlConnection, _
        Optional ByVal SchemaAction As MissingSchemaAction = MissingSchemaAction.Add _
        ) As DataSet
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(Sql, Cn)
        da.MissingSchemaAction = SchemaAction
        da.Fill(ds)
        Return ds
    End Function

End Class
