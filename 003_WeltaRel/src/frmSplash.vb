Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer text is replaced by assembly info at load.
        lblName.Text = My.Application.Info.Title
        Dim s As String = Application.ProductVersion.ToString()
        s = s.Remove(s.Length - 2)

        lblVersion.Text = "Version " & s
        lblCopyright.Text = My.Application.Info.Copyright.ToString()


    End Sub

End Class
