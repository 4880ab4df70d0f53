Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The rules and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub DatabaseHelperQuotesNamesAndRaisesTheServersErrors()
        ConnectionInfo.ServerName = StandInServer
        ConnectionInfo.UID = "sa"
        ConnectionInfo.Password = "secret"
        Dim helper As New DatabaseHelper
        Using cn As New SqlConnection(DatabaseHelper.ConnectionString(StandInServer, "sa", "secret", "master"))
            cn.Open()
            'A ] inside a name is doubled, so the server reads the whole name back
            Assert.Contains("'Sh]op'", Assert.Throws(Of SqlException)(Function() helper.GetTables("Sh]op", cn)).Message)
        End Using
        Assert.Contains("'Nothing'", Assert.Throws(Of SqlException)(Function() helper.GetTableData("Shop", "Nothing")).Message)
        Assert.Contains("'Nothing'", Assert.Throws(Of SqlException)(Function() helper.GetStoredProcedureText("Shop", "Nothing")).Message)
    End Sub

End Class
