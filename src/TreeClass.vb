' Builds a tree of databases and their objects, but only hands the nodes out through AddNode
' events for a listener to attach. It lists databases on ConnectionInfo.Cn, then gives each one
' Tables, Stored Procedures and Views group nodes filled by DatabaseHelper queries. UpdateProgress
' follows each database and ShowComplete ends the run.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class TreeClass
    Event AddNode(ByVal CurrentNode As TreeNode, ByVal ParentNode As TreeNode, ByVal ChildNode As TreeNode)
    Event ShowComplete(ByVal TotalCount As Integer)
    Event UpdateProgress(ByVal CurrentCount As Integer, ByVal DatabaseCount As Integer)
    Dim DatabaseCount As Integer
    Dim CurrentCount As Integer
    Dim _dbHelper As New DatabaseHelper
    Public Sub LoadDatabaseTree()
        Dim Ds As DataSet = _dbHelper.GetDatabases(ConnectionInfo.Cn)
        DatabaseCount = Ds.Tables(0).Rows.Count
        CurrentCount = 0
        For Each dRow As DataRow In Ds.Tables(0).Rows
            Dim DatabaseNode As New TreeNode()
            With DatabaseNode
                .Text = dRow("name") & ""
                .Tag = "Database"
                .ImageIndex = 2
                .SelectedImageIndex = 2
                ' A top-level database is signalled as (Nothing, Nothing, node). A group is
                ' signalled as (database, group, Nothing), and a leaf as (database, group, leaf).
                RaiseEvent AddNode(Nothing, Nothing, DatabaseNode)
                ' Tables passes an empty name because GetTables reads the database name from
                ' CurrentNode.Text instead.
                AddTableNodes(DatabaseNode, "", "Tables")
                AddTableNodes(DatabaseNode, dRow("name"), "Stored Procedures")
                AddTableNodes(DatabaseNode, dRow("name"), "Views")
                ' With three databases, progress reports 1 of 3, 2 of 3 and 3 of 3, then
                ' ShowComplete(3).
                CurrentCount += 1
                RaiseEvent UpdateProgress(CurrentCount, DatabaseCount)
            End With
        Next
        RaiseEvent ShowComplete(CurrentCount)
    End Sub

    Private Sub AddTableNodes(ByVal CurrentNode As TreeNode, ByVal DatabaseName As String, ByVal WhichOne As String)
        Dim Ds As New DataSet
        ' Matching is case-insensitive; only these three labels load rows, and any other leaves Ds
        ' a new empty DataSet.
        Select Case WhichOne.ToLower
            Case "tables"
                Ds = _dbHelper.GetTables(CurrentNode.Text, ConnectionInfo.Cn)
            Case "views"
                Ds = _dbHelper.GetViews(DatabaseName, ConnectionInfo.Cn)
            Case "stored procedures"
                Ds = _dbHelper.GetStoredProcedures(DatabaseName, ConnectionInfo.Cn)
        End Select

        Dim ParentNode As New TreeNode(WhichOne)
        With ParentNode
            .ImageIndex = 6
            .SelectedImageIndex = 6
        End With
        RaiseEvent AddNode(CurrentNode, ParentNode, Nothing)
        For Each dRow As DataRow In Ds.Tables(0).Rows
            Dim ChildNode As New TreeNode()
            With ChildNode
                ' The first column holds the object name; concatenating "" turns DBNull into an
                ' empty string.
                .Text = dRow(0) & ""
                .Tag = WhichOne
                Select Case WhichOne.ToLower
                    Case "tables"
                        .ImageIndex = 3
                        .SelectedImageIndex = 3
                    Case "stored procedures"
                        .ImageIndex = 4
                        .SelectedImageIndex = 4
                    Case "views"
                        .ImageIndex = 5
                        .SelectedImageIndex = 5
                End Select

                RaiseEvent AddNode(CurrentNode, ParentNode, ChildNode)
            End With
        Next
    End Sub
End Class
