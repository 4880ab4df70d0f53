Public Class AboutForm

    Private Sub AboutForm_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles MyBase.Load
        'Program name and version come from the assembly
        lblProductName.Text = Application.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
