''' <summary>
''' Runs valsaLin.exe as its users run it: with mono on the test run's display, with a HOME of its own
''' (where My.Settings are saved) and the SkyDrive stand-in in a folder of its own. xdotool types.
''' </summary>
Public Class ProgramTests
    Implements IDisposable

    Private Const FocusWindow As String = "search --sync --onlyvisible --maxdepth 1 --name ^valsaLin windowfocus --sync %@"
    Private Const FocusSettings As String = "search --sync --onlyvisible --maxdepth 1 --name ^Einstellungen windowfocus --sync"

    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "valsaLin-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Account As String = Path.Combine(Home, "SkyDrive", "me")
    Private ReadOnly Started As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(Account)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Program As Process In Started
            If Not Program.HasExited Then
                Program.Kill()
                Program.WaitForExit()
            End If
        Next
        Directory.Delete(Home, True)
    End Sub

    ''' <summary>
    ''' Now and then Mono under Xvfb gets no display at its start ("Could not open display", seen in
    ''' about one start of a hundred) and ends before frmMain is made; such a start is made again.
    ''' </summary>
    Private Function Start(ParamArray Args() As String) As Process
        Dim Info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "valsaLin.exe")}.Concat(Args).Select(Function(Arg) """" & Arg & """")))
        Info.UseShellExecute = False
        Info.RedirectStandardError = True
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("SKYDRIVE_ROOT") = Path.GetDirectoryName(Account)
        For Attempt As Integer = 1 To 3
            Started.Add(Process.Start(Info))
            Dim Errors As Task(Of String) = Started.Last().StandardError.ReadToEndAsync()
            If Not Errors.Wait(3000) OrElse Not Errors.Result.Contains("Could not open display") Then Exit For
        Next
        Return Started.Last()
    End Function

    ''' <summary>Runs xdotool commands a second apart; keys go to the window that has the focus.</summary>
    Private Shared Sub Xdo(ParamArray Commands() As String)
        For Each Command As String In Commands
            Threading.Thread.Sleep(1000)
            Using Tool As Process = Process.Start("timeout", "30 xdotool " & Command)
                Tool.WaitForExit()
            End Using
        Next
    End Sub

    Private Shared Function Ended(ByVal Program As Process) As Integer
        Assert.True(Program.WaitForExit(30000), "The program has not ended.")
        Return Program.ExitCode
    End Function

    ''' <summary>
    ''' Clicks the control with that text. Under Mono without a window manager a window takes no keys
    ''' after one of its dialogs has closed until it is clicked.
    ''' </summary>
    Private Shared Function Click(ByVal Text As String) As String
        Return "search --sync --onlyvisible --name ""^" & Text & "$"" mousemove --window %1 5 5 click 1"
    End Function

    ''' <summary>Abbrechen ends the program with its error level.</summary>
    Private Shared Function Cancelled(ByVal Program As Process) As Integer
        Xdo(Click("Abbrechen"))
        Return Ended(Program)
    End Function

    Private Shared Sub WaitFor(ByVal FilePath As String)
        For Wait As Integer = 1 To 100
            If File.Exists(FilePath) Then Return
            Threading.Thread.Sleep(200)
        Next
        Assert.True(File.Exists(FilePath), FilePath)
    End Sub

    Private Function NewFile(ByVal Name As String, Optional ByVal Content As String = "Inhalt") As String
        Dim FilePath As String = Path.Combine(Home, Name)
        File.WriteAllText(FilePath, Content)
        Return FilePath
    End Function

    Private Function Uploaded(ByVal Folder As String) As String()
        Return Directory.GetFiles(Path.Combine(Account, Folder)).Select(Function(FilePath) Path.GetFileName(FilePath)).OrderBy(Function(Name) Name).ToArray()
    End Function

    ''' <summary>
    ''' The first OK without a saved Live ID opens "Einstellungen"; the Live ID "me" entered there is
    ''' saved and the file goes into the default folder.
    ''' </summary>
    Private Sub SaveLiveID()
        Dim Program As Process = Start(NewFile("erste.txt"))
        Xdo(FocusWindow, "key Return", FocusSettings, "type me", "key Tab", "type geheim", "key Return")
        WaitFor(Path.Combine(Account, "valsaLin", "erste.txt"))
        Assert.Equal(0, Cancelled(Program))
    End Sub

    <Fact>
    Public Sub Window_SavesTheLiveIDFirst_UploadsIntoAFolderFoundIgnoringCase_AndRestoresItsChoicesAtTheNextStart()
        Directory.CreateDirectory(Path.Combine(Account, "backup"))
        SaveLiveID()

        Dim Program As Process = Start(NewFile("zweite.txt"))
        ' Alt+Z moves to the destination box; Alt+K ticks "komprimieren".
        Xdo(FocusWindow, "key alt+z", "key ctrl+a", "type Backup", "key alt+k", "key Return")
        WaitFor(Path.Combine(Account, "backup", "zweite.txt.zip"))
        Assert.Equal(0, Cancelled(Program))

        Program = Start(NewFile("dritte.txt"))
        Xdo(FocusWindow, "key Return")
        WaitFor(Path.Combine(Account, "backup", "dritte.txt.zip"))
        Assert.Equal(0, Cancelled(Program))
        Assert.Equal({"backup", "valsaLin"}, Directory.GetDirectories(Account).Select(Function(Folder) Path.GetFileName(Folder)).OrderBy(Function(Name) Name))
    End Sub

    <Fact>
    Public Sub Batch_ZipsWithThePasswordIntoTheFolder_RemovesTheTemporaryZip_AndExitsZero()
        SaveLiveID()
        Dim Source As String = NewFile("bericht " & Guid.NewGuid().ToString("N") & ".txt")
        Assert.Equal(0, Ended(Start("/z", "/p:a b", Source, "Backup")))

        Dim Zip As String = Path.Combine(Account, "Backup", Path.GetFileName(Source) & ".zip")
        Assert.Equal(0, Ended(Process.Start("7z", "t -p""a b"" """ & Zip & """")))
        Assert.NotEqual(0, Ended(Process.Start("7z", "t -pfalsch """ & Zip & """")))
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), Path.GetFileName(Zip))))
    End Sub

    <Fact>
    Public Sub Batch_ReplaceKeepsOnlyTheNewestVersion_AndWithoutItTheFailedUploadKeepsTheWindowAndExitsOne()
        SaveLiveID()
        Dim Source As String = NewFile("daten.txt", "alt")
        Assert.Equal(0, Ended(Start("/r", Source, "Backup")))
        File.WriteAllText(Source, "neu")
        Assert.Equal(0, Ended(Start("/r", Source, "Backup")))
        Assert.Equal({"daten.txt"}, Uploaded("Backup"))
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Account, "Backup", "daten.txt")))

        Dim Program As Process = Start(Source, "Backup")
        Xdo(FocusWindow, "key Return")
        Assert.False(Program.HasExited)
        Assert.Equal(1, Cancelled(Program))
        Assert.Equal({"daten.txt"}, Uploaded("Backup"))
    End Sub

    <Fact>
    Public Sub Batch_DeleteSource_RemovesTheFileAndTheZippedFolderAfterTheirUpload()
        SaveLiveID()
        Dim SourceFile As String = NewFile("weg.txt")
        Dim SourceFolder As String = Directory.CreateDirectory(Path.Combine(Home, "Ordner " & Guid.NewGuid().ToString("N"))).FullName
        File.WriteAllText(Path.Combine(SourceFolder, "drin.txt"), "Inhalt")

        Assert.Equal(0, Ended(Start("/d", SourceFile, "Backup")))
        Assert.Equal(0, Ended(Start("/d", SourceFolder, "Backup")))
        Assert.False(File.Exists(SourceFile))
        Assert.False(Directory.Exists(SourceFolder))
        Assert.Equal({Path.GetFileName(SourceFolder) & ".zip", "weg.txt"}, Uploaded("Backup"))
    End Sub

    <Fact>
    Public Sub Batch_RefusesAFileOverTheLimit()
        SaveLiveID()
        Dim Big As String = NewFile("gross.bin")
        Using Stream As New FileStream(Big, FileMode.Open)
            Stream.SetLength(52428801)
        End Using

        Dim Program As Process = Start(Big, "Backup")
        Xdo(FocusWindow, "key Return")
        Assert.Equal(1, Cancelled(Program))
        Assert.False(Directory.Exists(Path.Combine(Account, "Backup")))
    End Sub

    <Fact>
    Public Sub Window_AbbrechenInTheSettingsStops_AndAFailedLogOnLeavesTheWindowUsable()
        Dim Program As Process = Start(NewFile("nie.txt"))
        Xdo(FocusWindow, "key Return", FocusSettings, "key Escape")
        Xdo(Click("OK"), FocusSettings, "type niemand", "key Tab", "type geheim", "key Return")
        Xdo(FocusWindow, "key Return")

        ' A service that can't be reached shows its error too, and the temporary zip is removed.
        Dim SkyDrive As String = Path.GetDirectoryName(Account)
        Directory.Move(SkyDrive, SkyDrive & "-weg")
        Xdo(Click("Quelldatei/-ordner vor Upload &komprimieren"), Click("OK"), FocusWindow, "key Return")
        Directory.Move(SkyDrive & "-weg", SkyDrive)
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "nie.txt.zip")))
        Assert.False(Program.HasExited)
        Assert.Equal(1, Cancelled(Program))
        Assert.Empty(Directory.GetFileSystemEntries(Account))
    End Sub

End Class
