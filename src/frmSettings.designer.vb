<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLiveID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtLiveID = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.lblLivePassword = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtLivePassword = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SuspendLayout()
        '
        'lblLiveID
        '
        Me.lblLiveID.Location = New System.Drawing.Point(6, 8)
        Me.lblLiveID.Name = "lblLiveID"
        Me.lblLiveID.Size = New System.Drawing.Size(120, 20)
        Me.lblLiveID.TabIndex = 0
        Me.lblLiveID.Target = Me.txtLiveID
        Me.lblLiveID.Values.Text = "Windows &Live ID:"
        '
        'txtLiveID
        '
        Me.txtLiveID.Location = New System.Drawing.Point(130, 8)
        Me.txtLiveID.Name = "txtLiveID"
        Me.txtLiveID.Size = New System.Drawing.Size(197, 24)
        Me.txtLiveID.TabIndex = 1
        '
        'lblLivePassword
        '
        Me.lblLivePassword.Location = New System.Drawing.Point(6, 40)
        Me.lblLivePassword.Name = "lblLivePassword"
        Me.lblLivePassword.Size = New System.Drawing.Size(120, 20)
        Me.lblLivePassword.TabIndex = 2
        Me.lblLivePassword.Target = Me.txtLivePassword
        Me.lblLivePassword.Values.Text = "&Kennwort:"
        '
        'txtLivePassword
        '
        Me.txtLivePassword.Location = New System.Drawing.Point(130, 40)
        Me.txtLivePassword.Name = "txtLivePassword"
        Me.txtLivePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtLivePassword.Size = New System.Drawing.Size(197, 24)
        Me.txtLivePassword.TabIndex = 3
        Me.txtLivePassword.UseSystemPasswordChar = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(141, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 29)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Values.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(237, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 29)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Values.Text = "Abbrechen"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(338, 120)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtLivePassword)
        Me.Controls.Add(Me.lblLivePassword)
        Me.Controls.Add(Me.txtLiveID)
        Me.Controls.Add(Me.lblLiveID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSettings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLiveID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLiveID As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lblLivePassword As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLivePassword As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton

End Class
