Imports System.Data.SqlClient
''' <summary>
''' The open connection and its login, set by ConnectForm and read by MainForm, TreeClass and
''' DatabaseHelper.
''' </summary>
Public Module ConnectionInfo
    Public ServerName As String = ""
    Public UID As String = ""
    Public Password As String = ""
    Public Cn As SqlConnection
End Module
