Imports System.Data.SqlClient
Public Class ConnectForm

    Private Sub btnConnect_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles btnConnect.Click
        lblMessage.Text = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cn As New SqlConnection(DatabaseHelper.ConnectionString( _
                txtServer.Text, txtUID.Text, txtPassword.Text, "master"))
            cn.Open()
            ConnectionInfo.ServerName = txtServer.Text
            ConnectionInfo.UID = txtUID.Text
            ConnectionInfo.Password = txtPassword.Text
            ConnectionInfo.Cn = cn
            'Closes the dialog
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            'Show the error and leave the dialog open for another try
            lblMessage.Text = ex.Message
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
