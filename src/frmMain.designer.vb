<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.nicIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.pgbTotal = New System.Windows.Forms.ProgressBar
        Me.stsStatBar = New System.Windows.Forms.StatusStrip
        Me.tslblInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblSourceFileOrFolder = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.cmbSourceFileOrFolder = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.btnSourceFileOrFolder = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmbSDFolder = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.lblSDFolder = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.chkReplace = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkDeleteSourceFile = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lblTotal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.grpProgress = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
        Me.lnkSettings = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lnkSkyDrive = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lnkInfo = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.grpOptions = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
        Me.txtZipPassword = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.lblPassword = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkZipFileOrFolder = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.stsStatBar.SuspendLayout()
        CType(Me.cmbSourceFileOrFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSDFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProgress.Panel.SuspendLayout()
        Me.grpProgress.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.Panel.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'nicIcon
        '
        Me.nicIcon.Icon = CType(resources.GetObject("nicIcon.Icon"), System.Drawing.Icon)
        Me.nicIcon.Visible = True
        '
        'pgbTotal
        '
        Me.pgbTotal.Location = New System.Drawing.Point(7, 8)
        Me.pgbTotal.Name = "pgbTotal"
        Me.pgbTotal.Size = New System.Drawing.Size(299, 17)
        Me.pgbTotal.Step = 1
        Me.pgbTotal.TabIndex = 0
        '
        'stsStatBar
        '
        Me.stsStatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.stsStatBar.Location = New System.Drawing.Point(0, 347)
        Me.stsStatBar.Name = "stsStatBar"
        Me.stsStatBar.Size = New System.Drawing.Size(338, 22)
        Me.stsStatBar.SizingGrip = False
        Me.stsStatBar.TabIndex = 12
        '
        'tslblInfo
        '
        Me.tslblInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tslblInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(0, 17)
        Me.tslblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSourceFileOrFolder
        '
        Me.lblSourceFileOrFolder.Location = New System.Drawing.Point(6, 3)
        Me.lblSourceFileOrFolder.Name = "lblSourceFileOrFolder"
        Me.lblSourceFileOrFolder.Size = New System.Drawing.Size(115, 20)
        Me.lblSourceFileOrFolder.TabIndex = 0
        Me.lblSourceFileOrFolder.Target = Me.cmbSourceFileOrFolder
        Me.lblSourceFileOrFolder.Values.Text = "&Quelldatei/-ordner:"
        '
        'cmbSourceFileOrFolder
        '
        Me.cmbSourceFileOrFolder.DropDownWidth = 292
        Me.cmbSourceFileOrFolder.Location = New System.Drawing.Point(10, 24)
        Me.cmbSourceFileOrFolder.Name = "cmbSourceFileOrFolder"
        Me.cmbSourceFileOrFolder.Size = New System.Drawing.Size(284, 25)
        Me.cmbSourceFileOrFolder.StateCommon.ComboBox.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.cmbSourceFileOrFolder.StateCommon.ComboBox.Border.Rounding = 2
        Me.cmbSourceFileOrFolder.StateCommon.ComboBox.Border.Width = 2
        Me.cmbSourceFileOrFolder.TabIndex = 1
        '
        'btnSourceFileOrFolder
        '
        Me.btnSourceFileOrFolder.Location = New System.Drawing.Point(300, 25)
        Me.btnSourceFileOrFolder.Name = "btnSourceFileOrFolder"
        Me.btnSourceFileOrFolder.Size = New System.Drawing.Size(27, 24)
        Me.btnSourceFileOrFolder.TabIndex = 2
        Me.btnSourceFileOrFolder.Values.Text = "..."
        '
        'cmbSDFolder
        '
        Me.cmbSDFolder.DropDownWidth = 247
        Me.cmbSDFolder.Location = New System.Drawing.Point(10, 76)
        Me.cmbSDFolder.Name = "cmbSDFolder"
        Me.cmbSDFolder.Size = New System.Drawing.Size(200, 25)
        Me.cmbSDFolder.StateCommon.ComboBox.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.cmbSDFolder.StateCommon.ComboBox.Border.Rounding = 2
        Me.cmbSDFolder.StateCommon.ComboBox.Border.Width = 2
        Me.cmbSDFolder.TabIndex = 4
        '
        'lblSDFolder
        '
        Me.lblSDFolder.Location = New System.Drawing.Point(6, 55)
        Me.lblSDFolder.Name = "lblSDFolder"
        Me.lblSDFolder.Size = New System.Drawing.Size(140, 20)
        Me.lblSDFolder.TabIndex = 3
        Me.lblSDFolder.Target = Me.cmbSDFolder
        Me.lblSDFolder.Values.Text = "&Zielordner auf SkyDrive:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(141, 311)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 29)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Values.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(237, 311)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 29)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Values.Text = "Abbrechen"
        '
        'chkReplace
        '
        Me.chkReplace.Location = New System.Drawing.Point(5, 61)
        Me.chkReplace.Name = "chkReplace"
        Me.chkReplace.Size = New System.Drawing.Size(300, 20)
        Me.chkReplace.TabIndex = 3
        Me.chkReplace.Values.Text = "&Nur die jeweils letzte Version auf SkyDrive erhalten"
        '
        'chkDeleteSourceFile
        '
        Me.chkDeleteSourceFile.Location = New System.Drawing.Point(5, 87)
        Me.chkDeleteSourceFile.Name = "chkDeleteSourceFile"
        Me.chkDeleteSourceFile.Size = New System.Drawing.Size(243, 20)
        Me.chkDeleteSourceFile.TabIndex = 4
        Me.chkDeleteSourceFile.Values.Text = "Quelldatei/-ordner nach &Upload löschen"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = False
        Me.lblTotal.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalPanel
        Me.lblTotal.Location = New System.Drawing.Point(13, 26)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(293, 22)
        Me.lblTotal.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.lblTotal.TabIndex = 1
        Me.lblTotal.Values.Text = "0 %"
        '
        'grpProgress
        '
        Me.grpProgress.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.grpProgress.Location = New System.Drawing.Point(10, 235)
        Me.grpProgress.Name = "grpProgress"
        '
        'grpProgress.Panel
        '
        Me.grpProgress.Panel.Controls.Add(Me.pgbTotal)
        Me.grpProgress.Panel.Controls.Add(Me.lblTotal)
        Me.grpProgress.Size = New System.Drawing.Size(317, 55)
        Me.grpProgress.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.grpProgress.TabIndex = 6
        Me.grpProgress.Values.Heading = ""
        '
        'lnkSettings
        '
        Me.lnkSettings.Location = New System.Drawing.Point(7, 296)
        Me.lnkSettings.Name = "lnkSettings"
        Me.lnkSettings.Size = New System.Drawing.Size(65, 14)
        Me.lnkSettings.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSettings.TabIndex = 7
        Me.lnkSettings.Values.Text = "Einstellungen"
        '
        'lnkSkyDrive
        '
        Me.lnkSkyDrive.Location = New System.Drawing.Point(7, 311)
        Me.lnkSkyDrive.Name = "lnkSkyDrive"
        Me.lnkSkyDrive.Size = New System.Drawing.Size(88, 14)
        Me.lnkSkyDrive.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSkyDrive.TabIndex = 8
        Me.lnkSkyDrive.Values.Text = "SkyDrive-Webseite"
        '
        'lnkInfo
        '
        Me.lnkInfo.Location = New System.Drawing.Point(7, 326)
        Me.lnkInfo.Name = "lnkInfo"
        Me.lnkInfo.Size = New System.Drawing.Size(105, 14)
        Me.lnkInfo.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkInfo.TabIndex = 9
        Me.lnkInfo.Values.Text = "Über dieses Programm"
        '
        'grpOptions
        '
        Me.grpOptions.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.grpOptions.Location = New System.Drawing.Point(10, 108)
        Me.grpOptions.Name = "grpOptions"
        '
        'grpOptions.Panel
        '
        Me.grpOptions.Panel.Controls.Add(Me.txtZipPassword)
        Me.grpOptions.Panel.Controls.Add(Me.lblPassword)
        Me.grpOptions.Panel.Controls.Add(Me.chkZipFileOrFolder)
        Me.grpOptions.Panel.Controls.Add(Me.chkReplace)
        Me.grpOptions.Panel.Controls.Add(Me.chkDeleteSourceFile)
        Me.grpOptions.Size = New System.Drawing.Size(317, 119)
        Me.grpOptions.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.grpOptions.TabIndex = 5
        Me.grpOptions.Values.Heading = ""
        '
        'txtZipPassword
        '
        Me.txtZipPassword.Location = New System.Drawing.Point(138, 27)
        Me.txtZipPassword.Name = "txtZipPassword"
        Me.txtZipPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtZipPassword.Size = New System.Drawing.Size(166, 24)
        Me.txtZipPassword.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.txtZipPassword.StateCommon.Border.Rounding = 2
        Me.txtZipPassword.StateCommon.Border.Width = 2
        Me.txtZipPassword.TabIndex = 2
        Me.txtZipPassword.UseSystemPasswordChar = True
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(19, 27)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(122, 20)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Target = Me.txtZipPassword
        Me.lblPassword.Values.Text = "Kenn&wort (optional):"
        '
        'chkZipFileOrFolder
        '
        Me.chkZipFileOrFolder.Location = New System.Drawing.Point(5, 4)
        Me.chkZipFileOrFolder.Name = "chkZipFileOrFolder"
        Me.chkZipFileOrFolder.Size = New System.Drawing.Size(269, 20)
        Me.chkZipFileOrFolder.TabIndex = 0
        Me.chkZipFileOrFolder.Values.Text = "Quelldatei/-ordner vor Upload &komprimieren"
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(338, 369)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.lnkInfo)
        Me.Controls.Add(Me.lnkSkyDrive)
        Me.Controls.Add(Me.lnkSettings)
        Me.Controls.Add(Me.grpProgress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmbSDFolder)
        Me.Controls.Add(Me.lblSDFolder)
        Me.Controls.Add(Me.btnSourceFileOrFolder)
        Me.Controls.Add(Me.cmbSourceFileOrFolder)
        Me.Controls.Add(Me.lblSourceFileOrFolder)
        Me.Controls.Add(Me.stsStatBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.stsStatBar.ResumeLayout(False)
        Me.stsStatBar.PerformLayout()
        CType(Me.cmbSourceFileOrFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSDFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProgress.Panel.ResumeLayout(False)
        CType(Me.grpProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProgress.ResumeLayout(False)
        Me.grpOptions.Panel.ResumeLayout(False)
        Me.grpOptions.Panel.PerformLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nicIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents pgbTotal As System.Windows.Forms.ProgressBar
    Friend WithEvents stsStatBar As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSourceFileOrFolder As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmbSourceFileOrFolder As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents btnSourceFileOrFolder As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmbSDFolder As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblSDFolder As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkReplace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeleteSourceFile As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblTotal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents grpProgress As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents lnkSettings As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lnkSkyDrive As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lnkInfo As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents grpOptions As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtZipPassword As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lblPassword As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkZipFileOrFolder As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
