Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        With My.Application.Info
            lblTitle.Values.Text = .Title
            lblVersion.Values.Text = "Version " & .Version.ToString
            lblCopyright.Values.Text = .Copyright
        End With
    End Sub

End Class
