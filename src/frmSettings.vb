''' <summary>
''' Shows the saved Live ID and password when it opens; only OK writes both boxes back to
''' My.Settings, saves them and closes with OK, so any other close leaves the settings as they were.
''' </summary>
Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        With My.Settings
            txtLiveID.Text = .txtLiveID
            txtLivePassword.Text = .txtLivePassword
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        With My.Settings
            .txtLiveID = txtLiveID.Text
            .txtLivePassword = txtLivePassword.Text
            .Save()
        End With
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
