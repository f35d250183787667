' Main window of an uploader that sends a local file or folder to a SkyDrive root folder, driven
' interactively or by command-line arguments. On load the form fills its controls from saved
' settings or from the arguments, and in batch mode it starts the upload itself. The OK handler
' optionally zips the source into the temp folder, checks the size limit, logs on, finds or
' creates the target folder, optionally renames an existing file so it can be replaced, and
' uploads. The SkyDrive session, the current source and zip paths, the last SkyDrive error message
' and the exit code live in fields shared by these steps. ControlStatus recomputes which controls
' are enabled after every relevant change.
Imports System.Collections.Specialized

Public Class frmMain

#Region "Private Declarations"

    ''' <summary>
    ''' Declared WithEvents so that whichever client is assigned here raises
    ''' UploadWebFileProgressChanged into the progress handler; sessions created by SDGetNewSession
    ''' only get that wiring once stored in this field.
    ''' </summary>
    Private WithEvents mySkyDrive As New HgCo.WindowsLive.SkyDrive.SkyDriveServiceClient

    ''' <summary>
    ''' True when two or more command-line arguments were given; the window is then hidden during
    ''' the upload and closes itself afterwards.
    ''' </summary>
    Private myBatchMode As Boolean = False
    ''' <summary>
    ''' Set only for the duration of an upload; ControlStatus uses it to lock the inputs and
    ''' btnCancel_Click to ask for confirmation.
    ''' </summary>
    Private myUploadRunning As Boolean = False

    ''' <summary>
    ''' Path actually uploaded: the user's file, or after zipping the temp zip file.
    ''' </summary>
    Private mySourceFileOrFolder As String = ""
    ''' <summary>
    ''' Temp zip created for the current upload, or empty when nothing was zipped; a non-empty value
    ''' tells later steps that the real source is the combo box text.
    ''' </summary>
    Private myZipFile As String = ""

    ''' <summary>
    ''' Filled by SDGetNewSession, SDGetFolderInfo and SDGetFileInfo when they return Nothing, so
    ''' the caller can show the reason.
    ''' </summary>
    Private mySDErrorMessage As String = ""

    ''' <summary>
    ''' Upload size limit in bytes; 52428800 / 1024 / 1024 shows as 50 MB in the error message.
    ''' </summary>
    Private mySDFileSizeLimit As Long = 52428800
    ''' <summary>
    ''' Process exit code passed to Environment.Exit on close; it stays 1 unless an upload finishes
    ''' successfully.
    ''' </summary>
    Private myErrorLevel As Integer = 1

    ''' <summary>
    ''' Recently used sources and targets, persisted in the settings as one string joined with "*".
    ''' </summary>
    Private myMruListSource As New StringCollection
    Private myMruListDestination As New StringCollection

    ''' <summary>
    ''' Maximum number of entries SaveToMruList keeps in each list.
    ''' </summary>
    Private myMruMaxEntries As Integer = 8

#End Region

#Region "Start-/Beendigungscode"

    ''' <summary>
    ''' Decides between standard and batch mode from the argument count, fills the controls, and in
    ''' batch mode starts the upload immediately when the inputs are valid.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' Drops the client created by the field initializer, so the first upload goes through
        ' SDGetNewSession and logs on with the saved credentials.
        mySkyDrive = Nothing

        With Me
            .Text = AppTitle
            .nicIcon.Text = AppTitle
        End With

        ' Zero or one argument means interactive use; a single argument is taken as the source
        ' path, for example from a shell "send to" call.
        If My.Application.CommandLineArgs.Count < 2 Then
            ' Standardmodus

            myBatchMode = False

            If My.Application.CommandLineArgs.Count = 1 Then
                cmbSourceFileOrFolder.Text = My.Application.CommandLineArgs(0)
            End If

            ' Saved settings and MRU lists are loaded only in standard mode; in batch mode every
            ' option comes from the arguments alone.
            With My.Settings
                myMruListSource = String2StringCollection(.MruListSource, "*")
                MruUpdateComboBox(cmbSourceFileOrFolder, myMruListSource)
                myMruListDestination = String2StringCollection(.MruListDestination, "*")
                MruUpdateComboBox(cmbSDFolder, myMruListDestination)

                If cmbSDFolder.Items.Count > 0 Then
                    cmbSDFolder.SelectedIndex = 0
                End If

                chkZipFileOrFolder.Checked = .chkZipFileOrFolder
                txtZipPassword.Text = .txtZipPassword
                chkReplace.Checked = .chkReplace
                chkDeleteSourceFile.Checked = .chkDeleteSourceFile
            End With

        Else

            ' Batchmodus

            myBatchMode = True

            ' Flags are case-insensitive: /z zips, /r replaces, /d deletes the source, /p:xyz sets
            ' the zip password; the first other argument is the source and any later one the
            ' SkyDrive folder, so "C:\a.txt Backup /r" uploads a.txt into Backup with replace.
            For Each sArg As String In My.Application.CommandLineArgs

                Select Case sArg.ToLower
                    Case "/z"
                        chkZipFileOrFolder.Checked = True
                    Case "/r"
                        chkReplace.Checked = True
                    Case "/d"
                        chkDeleteSourceFile.Checked = True
                    Case Else
                        If sArg.ToLower.StartsWith("/p:") Then
                            txtZipPassword.Text = sArg.Substring(3)
                        ElseIf cmbSourceFileOrFolder.Text = "" Then
                            cmbSourceFileOrFolder.Text = sArg
                        Else
                            cmbSDFolder.Text = sArg
                        End If

                End Select

            Next

        End If

        ' An empty target falls back to a root folder named after the application.
        If cmbSDFolder.Text = "" Then
            cmbSDFolder.Text = AppTitle
        End If

        ' Must run before the batch check below, because it sets btnOK.Enabled from the current
        ' inputs.
        ControlStatus()

        ' With invalid inputs in batch mode nothing starts and the window stays open for the user
        ' to correct them.
        If btnOK.Enabled AndAlso myBatchMode Then
            btnOK_Click(Nothing, Nothing)
        End If

    End Sub

#End Region

#Region "UI-Steuerelemente"

    Private Sub cmbSourceFileOrFolder_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSourceFileOrFolder.TextChanged
        ControlStatus()
    End Sub

    ''' <summary>
    ''' The browser allows both files and directories, so one button serves both kinds of source.
    ''' </summary>
    Private Sub btnSourceFileOrFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSourceFileOrFolder.Click

        Dim fbpFolderBrowser As New clsFolderBrowserPlus

        With fbpFolderBrowser
            .Title = "Bitte wählen Sie die gewünschte Datei oder den Ordner:"
            .BrowseFor = clsFolderBrowserPlus.BrowseForTypes.FilesAndDirectories
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                cmbSourceFileOrFolder.Text = .Selected
            End If
        End With

    End Sub

    Private Sub cmbSDFolder_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSDFolder.TextChanged
        ControlStatus()
    End Sub

    Private Sub chkZipFileOrFolder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkZipFileOrFolder.CheckedChanged
        ControlStatus()
    End Sub

    Private Sub txtZipPassword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtZipPassword.TextChanged
        ControlStatus()
    End Sub

    ''' <summary>
    ''' Control characters such as Backspace pass; any other key rejected by IsValidPassword is
    ''' swallowed with an explanation. Pasted text bypasses this check, but ControlStatus then
    ''' disables OK.
    ''' </summary>
    Private Sub txtZipPassword_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtZipPassword.KeyPress
        If Not Char.IsControl(e.KeyChar) And Not IsValidPassword(e.KeyChar) Then
            ShowPasswordMessage()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' While the box has focus the password is shown in plain text (ChrW(0) means no mask
    ''' character) and fully selected for overwriting.
    ''' </summary>
    Private Sub txtZipPassword_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtZipPassword.Enter
        With txtZipPassword
            .UseSystemPasswordChar = False
            .PasswordChar = ChrW(0)
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Masking is restored when focus leaves the box.
    ''' </summary>
    Private Sub txtZipPassword_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtZipPassword.Leave
        With txtZipPassword
            .UseSystemPasswordChar = True
            If .Focused Then
                chkReplace.Focus()
            End If
        End With
    End Sub

    Private Sub lnkSettings_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles lnkSettings.LinkClicked
        ShowSettingsDialog()
    End Sub

    ''' <summary>
    ''' Failures to open SDInfo in the shell are ignored.
    ''' </summary>
    Private Sub lnkSkyDrive_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles lnkSkyDrive.LinkClicked
        Try
            Process.Start(SDInfo)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lnkInfo_LinkClicked(ByVal sender As Object, ByVal e As EventArgs) Handles lnkInfo.LinkClicked

        Dim frmInfo As New frmInfo

        With frmInfo
            .Text = "Info"
            .ShowDialog()
        End With

    End Sub

#End Region

#Region "Ereignis-Handler"

    ''' <summary>
    ''' Behandelt den Klick-Ereignis der "OK"-Schaltfläche
    ''' </summary>
    ''' <param name="sender">Auslösendes Objekt</param>
    ''' <param name="e">Ereignisargumente</param>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' Resets per-run state so a previous run's zip path or success code cannot leak into this
        ' one.
        myZipFile = ""
        myErrorLevel = 1

        Dim Login As String
        Dim Password As String
        Dim SDFolder As String
        Dim Replace As Boolean
        Dim DeleteSource As Boolean
        Dim SDFolderInfo As HgCo.WindowsLive.SkyDrive.WebFolderInfo
        Dim SDFileInfo As HgCo.WindowsLive.SkyDrive.WebFileInfo
        Dim SDNewName As String
        Dim FileSize As Long

        ' Hiding the window makes ShowStatus and the progress handler report through tray balloons
        ' instead of the status strip.
        If myBatchMode Then
            Me.Hide()
        End If

        ' Überprüfung: Anmeldedaten müssen gesetzt sein
        Login = My.Settings.txtLiveID
        Password = My.Settings.txtLivePassword

        ' Missing credentials open the settings dialog; cancelling it ends the run and shows the
        ' window again.
        If Login = "" Or Password = "" Then
            ' Einstellungsformular aufrufen
            If ShowSettingsDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Show()
                Return
            End If
        End If

        Replace = Me.chkReplace.Checked
        SDFileInfo = Nothing
        DeleteSource = Me.chkDeleteSourceFile.Checked
        mySourceFileOrFolder = Me.cmbSourceFileOrFolder.Text

        ' A folder cannot be uploaded directly, so it always goes through zipping even if the
        ' option was unchecked.
        Select Case GetFSOType(mySourceFileOrFolder)
            Case FSOType.Folder
                chkZipFileOrFolder.Checked = True
        End Select

        ' Optional: ZIP-Datei anlegen
        If chkZipFileOrFolder.Checked Then
            ' The archive is written to the user's temp folder as the source name plus ".zip"; an
            ' empty result means zipping failed.
            myZipFile = MakeZipFile(mySourceFileOrFolder, My.Computer.FileSystem.SpecialDirectories.Temp, txtZipPassword.Text)
            If myZipFile = "" Then
                ShowErrorMessage("Fehler beim Anlegen der ZIP-Datei.")
                Me.Show()
                Return
            Else
                ' Upload der ZIP-Datei
                mySourceFileOrFolder = myZipFile
            End If
        End If

        ' Measures the file actually to be uploaded, so for zipped sources the limit applies to
        ' the archive, not the original.
        FileSize = My.Computer.FileSystem.GetFileInfo(mySourceFileOrFolder).Length
        If FileSize > mySDFileSizeLimit Then
            ShowErrorMessage("Die Größe der Quelldatei überschreitet das SkyDrive-Limit von " & Bytes2MBytes(mySDFileSizeLimit) & " MB.")
            CleanZipFile()
            Me.Show()
            ' Selects the source text so the user can enter a smaller file right away.
            CMBSelect(Me.cmbSourceFileOrFolder)
        Else

            ' Locks the inputs before the possibly long network calls.
            myUploadRunning = True
            ControlStatus()

            ' SkyDrive-Session neu anlegen
            If mySkyDrive Is Nothing Then
                mySkyDrive = SDGetNewSession()
            End If

            If mySkyDrive Is Nothing Then
                ShowErrorMessage(mySDErrorMessage)
                CleanZipFile()
                myUploadRunning = False
                ControlStatus()
                Me.Show()
                Me.tslblInfo.Text = ""
            Else

                SDFolder = Me.cmbSDFolder.Text

                ' Returns an existing root folder matching the name case-insensitively, or creates
                ' one; Nothing means a SkyDrive failure described in mySDErrorMessage.
                SDFolderInfo = SDGetFolderInfo(SDFolder)

                If SDFolderInfo Is Nothing Then
                    ShowErrorMessage(mySDErrorMessage)
                    CleanZipFile()
                    myUploadRunning = False
                    ControlStatus()
                    Me.Show()
                Else

                    ' Replace works in two steps: the old file is renamed out of the way first and
                    ' deleted only after the new upload succeeded, so a failed upload does not
                    ' lose the old copy.
                    If Replace Then
                        ' Vorhandene ggf. Datei finden
                        SDFileInfo = SDGetFileInfo(SDFolderInfo, My.Computer.FileSystem.GetName(mySourceFileOrFolder))

                        If SDFileInfo IsNot Nothing Then
                            ' Vorhandene Datei umbenennen, damit sie beim Upload noch im Verzeichnis sichtbar ist
                            SDNewName = "%" & Now.Ticks.ToString & "%" & SDFileInfo.Name
                            Try
                                mySkyDrive.RenameWebFolderItem(SDFileInfo, SDNewName)
                                ShowStatus("Vorhandene Datei umbenannt", ToolTipIcon.Info)
                            Catch ex As HgCo.WindowsLive.SkyDrive.OperationFailedException
                                ShowStatus(ex.Message, ToolTipIcon.Warning)
                                ' If renaming fails, clearing the reference ensures the later
                                ' delete cannot remove the original file.
                                SDFileInfo = Nothing
                            End Try

                        End If
                    End If

                    ' Upload starten
                    ShowStatus("Upload gestartet...", ToolTipIcon.Info)

                    Try
                        ' Blocks until the upload finishes; progress arrives through
                        ' mySkyDrive_UploadWebFileProgressChanged, whose DoEvents calls keep the
                        ' window responsive meanwhile.
                        mySkyDrive.UploadWebFile(mySourceFileOrFolder, SDFolderInfo)

                        If SDFileInfo IsNot Nothing Then
                            ' Nur ggf. umbenannte Datei löschen
                            Try
                                mySkyDrive.DeleteWebFile(SDFileInfo)
                                ShowStatus("Vorhandene Datei ersetzt", ToolTipIcon.Info)
                            Catch ex As HgCo.WindowsLive.SkyDrive.OperationFailedException
                                ShowStatus(ex.Message, ToolTipIcon.Warning)
                            End Try
                        End If

                        ' Ausgangsdatei löschen
                        If DeleteSource Then
                            CleanSourceFileOrFolder()
                        End If

                        ' MRU lists and options are saved only in interactive mode, so
                        ' command-line runs do not change the stored settings.
                        If Not myBatchMode Then
                            ' Einträge in Mru-Liste speichern
                            SaveToMruList(myMruListSource, IIf(myZipFile > "", cmbSourceFileOrFolder.Text, mySourceFileOrFolder), myMruMaxEntries)
                            MruUpdateComboBox(cmbSourceFileOrFolder, myMruListSource)

                            SaveToMruList(myMruListDestination, SDFolder, myMruMaxEntries)
                            MruUpdateComboBox(cmbSDFolder, myMruListDestination)

                            ' Einstellungen speichern
                            With My.Settings
                                .MruListSource = StringCollection2String(myMruListSource, "*")
                                .MruListDestination = StringCollection2String(myMruListDestination, "*")
                                .chkZipFileOrFolder = chkZipFileOrFolder.Checked
                                .txtZipPassword = txtZipPassword.Text
                                .chkReplace = chkReplace.Checked
                                .chkDeleteSourceFile = chkDeleteSourceFile.Checked
                                .Save()
                            End With
                        End If

                        cmbSourceFileOrFolder.Text = ""
                        CMBSelect(Me.cmbSourceFileOrFolder)

                        ShowStatus("Upload erfolgreich!", ToolTipIcon.Info)
                        ' The only place that marks the run as successful for the process exit
                        ' code.
                        myErrorLevel = 0
                    Catch ex As HgCo.WindowsLive.SkyDrive.OperationFailedException
                        ShowErrorMessage(ex.Message)
                        Me.Show()
                        Return
                    Finally
                        myUploadRunning = False
                        ControlStatus()
                        CleanZipFile()
                    End Try
                    ' A successful batch run closes the form, which ends the process with exit
                    ' code 0 through frmMain_FormClosed.
                    If myBatchMode Then
                        Me.Close()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Behandelt den Klick-Ereignis der "Abbrechen"-Schaltfläche
    ''' </summary>
    ''' <param name="sender">Auslösendes Objekt</param>
    ''' <param name="e">Ereignisargumente</param>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Closing during an upload needs confirmation; the button is reachable then because the
        ' progress handler pumps messages with DoEvents.
        If myUploadRunning Then
            If MessageBox.Show("Upload wirklich abbrechen?", AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = _
                Windows.Forms.DialogResult.No Then
                Return
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Behandelt den FormClosed-Ereignis
    ''' </summary>
    ''' <param name="sender">Auslösendes Objekt</param>
    ''' <param name="e">Ereignisargumente</param>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The tray icon is disposed explicitly because Environment.Exit ends the process without
        ' the usual form cleanup.
        nicIcon.Dispose()
        ' Ends the whole process with the recorded exit code, 0 after success and 1 otherwise, so
        ' batch callers can test the result.
        Environment.Exit(myErrorLevel)
    End Sub

    ''' <summary>
    ''' Clicking the tray icon shows or hides the window, e.g. to watch a batch upload in the form.
    ''' </summary>
    Private Sub nicIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles nicIcon.Click
        Me.Visible = Not Me.Visible
    End Sub

#End Region

#Region "Sonstige Methoden"

    ''' <summary>
    ''' Runs the external archiver hidden with the "a" command and waits for it; returns the archive
    ''' path on success or an empty string on failure. For "C:\Data\Report" and the temp folder the
    ''' archive becomes "&lt;temp&gt;\Report.zip".
    ''' </summary>
    Private Function MakeZipFile(ByVal SourceFileOrFolder As String, ByVal DestinationFolder As String, ByVal Password As String) As String
        Dim DestinationFileName As String = My.Computer.FileSystem.CombinePath(DestinationFolder, My.Computer.FileSystem.GetName(SourceFileOrFolder) & ".zip")
        Dim ProcessInfo As New ProcessStartInfo
        With ProcessInfo
            .FileName = GetSevenZipPathName()
            ' The password switch is added only for a non-empty password; paths and password are
            ' passed through SetBrackets.
            .Arguments = "a " & SetBrackets(DestinationFileName) & " " & SetBrackets(SourceFileOrFolder) & IIf(Password > "", " -p" & SetBrackets(Password), "")
            .WindowStyle = ProcessWindowStyle.Hidden
        End With

        Dim p As Process = Nothing

        Me.Cursor = Cursors.WaitCursor
        ShowStatus("Komprimierung...", ToolTipIcon.Info)
        Try
            p = Process.Start(ProcessInfo)
            p.WaitForExit()
            ' A 7-Zip exit code of 1 means warnings only and is accepted. Any higher code, or a
            ' missing archive, removes a partial archive and returns an empty path to signal failure.
            If p.ExitCode > 1 Or Not My.Computer.FileSystem.FileExists(DestinationFileName) Then
                System.IO.File.Delete(DestinationFileName)
                DestinationFileName = ""
            Else
                ShowStatus("Komprimierung durchgeführt", ToolTipIcon.Info)
            End If

        Catch ex As Exception
            DestinationFileName = ""
        Finally
            If p IsNot Nothing Then p.Dispose()
            Me.Cursor = Cursors.Default
        End Try

        Return DestinationFileName
    End Function
    Private Sub ShowPasswordMessage()
        MessageBox.Show("Das Kennwort darf nur Zeichen des englischen Alphabets, Ziffern und folgende Sonderzeichen enthalten: ?!.,;:()[]{}=*/+-$%&#~_ ", AppTitle,
                                  MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Logs on with the credentials currently stored in the settings and returns the new client, or
    ''' Nothing with mySDErrorMessage set.
    ''' </summary>
    Private Function SDGetNewSession() As HgCo.WindowsLive.SkyDrive.SkyDriveServiceClient
        ' No events are hooked until the caller assigns the result to mySkyDrive.
        Dim NewSession As HgCo.WindowsLive.SkyDrive.SkyDriveServiceClient = Nothing
        Dim Login As String
        Dim Password As String

        Login = My.Settings.txtLiveID
        Password = My.Settings.txtLivePassword

        Me.Cursor = Cursors.WaitCursor
        ShowStatus("Anmeldung...", ToolTipIcon.Info)
        Try
            NewSession = New HgCo.WindowsLive.SkyDrive.SkyDriveServiceClient
            With NewSession
                .LogOn(Login, Password)
                .Timeout = -1
            End With
            ShowStatus("Anmeldung erfolgreich", ToolTipIcon.Info)
            ' The title marks the logged-on state until ShowSettingsDialog discards the session.
            Me.Text = AppTitle & " (angemeldet)"

        Catch ex As Exception
            ' A failed logon, like a network or any other error, becomes a Nothing result with its
            ' message kept.
            mySDErrorMessage = ex.Message
            NewSession = Nothing
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return NewSession

    End Function

    ''' <summary>
    ''' Searches only the root folders, comparing names case-insensitively, so "backup" matches an
    ''' existing "Backup"; if none matches, a new root folder with the given name is created.
    ''' </summary>
    Private Function SDGetFolderInfo(ByVal SDFolderName As String) As HgCo.WindowsLive.SkyDrive.WebFolderInfo

        Dim SDFolderInfo As HgCo.WindowsLive.SkyDrive.WebFolderInfo

        SDFolderInfo = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            For Each FolderInfo In mySkyDrive.ListRootWebFolders()
                If FolderInfo.Name.ToLower = SDFolderName.ToLower Then
                    SDFolderInfo = FolderInfo
                    Exit For
                Else
                    ' Keeps the window responsive while many folders are compared.
                    Application.DoEvents()
                End If
            Next FolderInfo

            If SDFolderInfo Is Nothing Then
                ' Neuen Ordner auf SkyDrive anlegen
                SDFolderInfo = mySkyDrive.CreateRootWebFolder(SDFolderName, HgCo.WindowsLive.SkyDrive.WebFolderCategoryType.Others, HgCo.WindowsLive.SkyDrive.WebFolderItemShareType.Recipient)
                ShowStatus("SkyDrive-Ordner " & SDFolderName & " angelegt", ToolTipIcon.Info)
            End If

        Catch ex As HgCo.WindowsLive.SkyDrive.OperationFailedException
            mySDErrorMessage = ex.Message
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return SDFolderInfo

    End Function

    ''' <summary>
    ''' Looks for a file with the given name, case-insensitively, directly inside the folder;
    ''' Nothing means no match or a listing failure, and the caller then uploads without replacing.
    ''' </summary>
    Private Function SDGetFileInfo(ByVal SDFolderInfo As HgCo.WindowsLive.SkyDrive.WebFolderInfo, ByVal FileName As String) As HgCo.WindowsLive.SkyDrive.WebFileInfo

        Dim SDFileInfo As HgCo.WindowsLive.SkyDrive.WebFileInfo

        SDFileInfo = Nothing

        Dim sdItemInfos As HgCo.WindowsLive.SkyDrive.WebFolderItemInfo()
        Dim webFileInfo As HgCo.WindowsLive.SkyDrive.WebFileInfo

        Me.Cursor = Cursors.WaitCursor

        Try

            sdItemInfos = mySkyDrive.ListSubWebFolderItems(SDFolderInfo)
            For Each itemInfo In sdItemInfos

                ' Items that are not file entries yield Nothing here and are skipped by the test
                ' below.
                webFileInfo = TryCast(itemInfo, HgCo.WindowsLive.SkyDrive.WebFileInfo)

                Try

                    If webFileInfo IsNot Nothing _
                    AndAlso webFileInfo.ItemType = HgCo.WindowsLive.SkyDrive.WebFolderItemType.File _
                    AndAlso webFileInfo.Name.ToLower() = FileName.ToLower() Then
                        SDFileInfo = webFileInfo
                        Exit For
                    End If
                Catch
                End Try
                Application.DoEvents()
            Next itemInfo

        Catch ex As HgCo.WindowsLive.SkyDrive.OperationFailedException
            mySDErrorMessage = ex.Message
            ShowStatus(ex.Message, ToolTipIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return SDFileInfo

    End Function

    ''' <summary>
    ''' In the visible window progress goes to the bar and label; when hidden, each change shows a
    ''' one-second tray balloon with file name and percentage.
    ''' </summary>
    Private Sub mySkyDrive_UploadWebFileProgressChanged(ByVal sender As Object, ByVal e As HgCo.WindowsLive.SkyDrive.UploadWebFileProgressChangedEventArgs) Handles mySkyDrive.UploadWebFileProgressChanged
        If Me.Visible Then
            pgbTotal.Value = e.ProgressPercentage
            Me.Update()
            lblTotal.Text = e.ProgressPercentage.ToString & " %"
        Else
            Me.ShowBalloon(My.Computer.FileSystem.GetName(mySourceFileOrFolder) & " " & _
                e.ProgressPercentage.ToString & " %", ToolTipIcon.Info, 1)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends the temp zip to the recycle bin if one exists; with no zip, myZipFile is empty and
    ''' nothing happens. Errors are ignored so cleanup never interrupts the caller.
    ''' </summary>
    Private Sub CleanZipFile()
        Try
            If My.Computer.FileSystem.FileExists(myZipFile) Then
                ' ZIP-Datei löschen
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(myZipFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the original source to the recycle bin after a successful upload. When a zip was
    ''' made, mySourceFileOrFolder points at the temp archive, so the original path is read from the
    ''' combo box instead.
    ''' </summary>
    Private Sub CleanSourceFileOrFolder()

        Dim SourceFileOrFolder As String

        If myZipFile > "" Then
            SourceFileOrFolder = cmbSourceFileOrFolder.Text
        Else
            SourceFileOrFolder = mySourceFileOrFolder
        End If

        Try

            Select Case GetFSOType(SourceFileOrFolder)
                Case FSOType.File
                    Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(SourceFileOrFolder, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                Case FSOType.Folder
                    My.Computer.FileSystem.DeleteDirectory(SourceFileOrFolder, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
            End Select

            ShowStatus("Quelldatei/-ordner gelöscht", ToolTipIcon.Info)

        Catch ex As Exception
            ShowStatus(ex.Message, ToolTipIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Converts with CType, which rounds to the nearest integer, e.g. 52428800 bytes gives 50.
    ''' </summary>
    Private Function Bytes2MBytes(ByVal Bytes As Long) As Integer
        Return CType(Bytes / 1024 / 1024, Integer)
    End Function

    ''' <summary>
    ''' Selects the whole text and focuses the box so the next typed entry replaces it.
    ''' </summary>
    Private Sub CMBSelect(ByVal ComboBox As ComponentFactory.Krypton.Toolkit.KryptonComboBox)
        With ComboBox
            .SelectAll()
            .Focus()
        End With
    End Sub

    Private Sub ShowErrorMessage(ByVal Text As String)
        MessageBox.Show(Text, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Routes a message to the status strip while the window is visible, otherwise to a five-second
    ''' tray balloon.
    ''' </summary>
    Private Sub ShowStatus(ByVal Text As String, ByVal Icon As ToolTipIcon)
        If Me.Visible Then
            tslblInfo.Text = Text
            Me.Update()
        Else
            ShowBalloon(Text, Icon, 5)
        End If
    End Sub

    ''' <summary>
    ''' Error balloons also play the exclamation system sound; the timeout is given in milliseconds,
    ''' so 5 seconds becomes 5000.
    ''' </summary>
    Private Sub ShowBalloon(ByVal Text As String, ByVal Icon As ToolTipIcon, ByVal Seconds As Integer)
        If Icon = ToolTipIcon.Error Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
        End If

        With nicIcon
            .Text = AppTitle
            .BalloonTipTitle = AppTitle
            .BalloonTipText = Text
            .BalloonTipIcon = Icon
            .ShowBalloonTip(1000 * Seconds)
        End With

    End Sub

    ''' <summary>
    ''' Confirming the dialog discards the current session so the next upload logs on again with the
    ''' possibly changed credentials.
    ''' </summary>
    Private Function ShowSettingsDialog() As Windows.Forms.DialogResult
        Dim frmSettings As New frmSettings
        Dim DlgResult As Windows.Forms.DialogResult
        With frmSettings
            .Text = "Einstellungen"
            DlgResult = .ShowDialog()
            If DlgResult = Windows.Forms.DialogResult.OK Then
                mySkyDrive = Nothing
                Me.Text = AppTitle
            End If
        End With
        Return DlgResult
    End Function

    ''' <summary>
    ''' Recomputes control states from the source path, password validity and the upload flag;
    ''' called after every relevant input change and around each upload.
    ''' </summary>
    Private Sub ControlStatus()

        Dim LocalFSOType As FSOType
        Dim PasswordOK As Boolean

        With Me
            LocalFSOType = GetFSOType(.cmbSourceFileOrFolder.Text)
            PasswordOK = IsValidPassword(.txtZipPassword.Text)

            .cmbSourceFileOrFolder.Enabled = Not myUploadRunning
            .btnSourceFileOrFolder.Enabled = Not myUploadRunning
            .cmbSDFolder.Enabled = Not myUploadRunning
            .grpOptions.Enabled = Not myUploadRunning

            ' A folder source forces zipping, matching the rule in btnOK_Click.
            If LocalFSOType = FSOType.Folder Then
                .chkZipFileOrFolder.Checked = True
            End If

            .lblPassword.Enabled = .chkZipFileOrFolder.Checked
            .txtZipPassword.Enabled = .chkZipFileOrFolder.Checked

            .grpProgress.Enabled = myUploadRunning
            .lnkSettings.Enabled = Not myUploadRunning
            .lnkSkyDrive.Enabled = Not myUploadRunning
            .lnkInfo.Enabled = Not myUploadRunning
            ' OK needs an idle form, an existing source, a non-empty target folder and a valid
            ' password.
            .btnOK.Enabled = (Not myUploadRunning) AndAlso (LocalFSOType <> FSOType.NotFound) AndAlso .cmbSDFolder.Text > "" AndAlso PasswordOK

            If Not myUploadRunning Then
                .pgbTotal.Value = 0
                .lblTotal.Text = "0 %"

                ' Statuszeile
                If Not PasswordOK Then
                    .tslblInfo.Text = "Ungültiges Kennwort!"
                End If

                If LocalFSOType = FSOType.NotFound And cmbSourceFileOrFolder.Text > "" Then
                    .tslblInfo.Text = "Quelldatei/-ordner nicht gefunden!"
                End If

                If (PasswordOK And Not LocalFSOType = FSOType.NotFound) Then
                    .tslblInfo.Text = ""
                End If
            End If
        End With
    End Sub

#End Region

End Class
