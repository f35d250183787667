<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' frmMain and its dialogs in the test process. A frmMain is never closed here: its FormClosed ends
''' the process.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own frmMain.
    ''' </summary>
    Private ReadOnly Main As New frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closed dialogs leave their windows on the display until the next message loop runs.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs Action on the modal dialog that the next call opens: a Windows Forms timer ticks inside
    ''' the dialog's message loop. A dialog whose Action fails is closed.
    ''' </summary>
    Private Shared Sub WhenDialogOpens(ByVal Action As Action(Of Form))
        ' The timer has to be started before the blocking ShowDialog call. A Windows Forms timer
        ' ticks on the UI thread, including inside the dialog's nested message loop, so Action
        ' runs while the call that opened the dialog is still waiting.
        Dim DialogTimer As New Timer With {.Interval = 200}
        AddHandler DialogTimer.Tick, Sub()
                                         ' Ticks that fire before the dialog is shown find no
                                         ' modal form and simply wait for the next tick. When
                                         ' there are several, LastOrDefault picks the most
                                         ' recently opened one.
                                         Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Modal)
                                         If Dialog IsNot Nothing Then
                                             ' The timer is disposed before Action runs, so Action
                                             ' runs once, even if it takes longer than one
                                             ' interval.
                                             DialogTimer.Dispose()
                                             Try
                                                 Action(Dialog)
                                             Catch
                                                 ' Closing the dialog lets ShowDialog return so the
                                                 ' test cannot hang. The exception is swallowed, so a
                                                 ' failure surfaces through the test's own asserts.
                                                 Dialog.Close()
                                             End Try
                                         End If
                                     End Sub
        DialogTimer.Start()
    End Sub

    ''' <summary>Raises a control's event through its protected On... method, as Windows Forms does.</summary>
    Private Shared Sub Raise(ByVal Target As Control, ByVal OnMethod As String, ByVal e As EventArgs)
        ' GetMethod looks on the control's runtime type. An exception thrown inside the handler
        ' reaches the test wrapped in a TargetInvocationException.
        Target.GetType().GetMethod(OnMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {e})
    End Sub

    <Fact>
    Public Sub ControlStatus_EnablesOKOnlyForAnExistingSourceADestinationAndAValidPassword()
        With Main
            .cmbSDFolder.Text = "Backup"
            ' A source path that does not exist must produce the status message and disable OK.
            .cmbSourceFileOrFolder.Text = "/gibt/es/nicht"
            Assert.Equal("Quelldatei/-ordner nicht gefunden!", .tslblInfo.Text)
            Assert.False(.btnOK.Enabled)

            ' A folder forces compression.
            .cmbSourceFileOrFolder.Text = Path.GetTempPath()
            ' Asserting right after the setter relies on frmMain reacting within the same call.
            .chkZipFileOrFolder.Checked = False
            Assert.True(.chkZipFileOrFolder.Checked)
            Assert.True(.btnOK.Enabled)
            Assert.Equal("", .tslblInfo.Text)

            ' "ü" is not among the allowed password characters, so a password that is otherwise
            ' fine is refused.
            .txtZipPassword.Text = "Schlüssel"
            Assert.Equal("Ungültiges Kennwort!", .tslblInfo.Text)
            Assert.False(.btnOK.Enabled)

            .txtZipPassword.Text = "Schluessel"
            ' The source and password are now valid, so only the empty SkyDrive folder name keeps
            ' OK disabled.
            .cmbSDFolder.Text = ""
            Assert.False(.btnOK.Enabled)
        End With
    End Sub

    <Fact>
    Public Sub ZipPassword_RefusesOtherKeysWithTheMessage_AndIsShownOnlyWhileFocused()
        Dim MessageShown As Boolean = False
        WhenDialogOpens(Sub(Dialog)
                            MessageShown = True
                            Dialog.Close()
                        End Sub)
        ' A refused key opens a message box, and the handler returns only after WhenDialogOpens
        ' closes it, so MessageShown is already set when the assert runs.
        Dim Refused As New KeyPressEventArgs("ä"c)
        Raise(Main.txtZipPassword, "OnKeyPress", Refused)
        Assert.True(MessageShown And Refused.Handled)

        ' "~" is an allowed character, so the key passes through and no dialog opens.
        Dim Taken As New KeyPressEventArgs("~"c)
        Raise(Main.txtZipPassword, "OnKeyPress", Taken)
        Assert.False(Taken.Handled)

        Raise(Main.txtZipPassword, "OnEnter", EventArgs.Empty)
        Assert.False(Main.txtZipPassword.UseSystemPasswordChar)
        ' ChrW(0) means no mask character, so the password shows in plain text while the box has
        ' the focus.
        Assert.Equal(ChrW(0), Main.txtZipPassword.PasswordChar)
        Raise(Main.txtZipPassword, "OnLeave", EventArgs.Empty)
        Assert.True(Main.txtZipPassword.UseSystemPasswordChar)
    End Sub

    <Fact>
    Public Sub Browse_PutsTheChosenFileIntoTheSourceBox_AndAbbrechenLeavesIt()
        ' GetTempFileName creates the file. Splitting on "/" assumes a Unix path: "/tmp/x.tmp"
        ' gives "", "tmp", "x.tmp", and Skip(1) drops the empty part, leaving the steps below the
        ' root "/".
        Dim Chosen As String = Path.GetTempFileName()
        Main.cmbSDFolder.Text = "Backup"
        WhenDialogOpens(Sub(Dialog)
                            Dim Browser As clsFolderBrowserPlus = Dialog
                            Dim Node As TreeNode = Browser.tvwFileSystem.Nodes.Cast(Of TreeNode).First(Function(Root) Root.Tag = "/")
                            For Each Name As String In Chosen.Split("/"c).Skip(1)
                                ' Expand raises BeforeExpand, which replaces the placeholder with
                                ' the real children before First searches them. The file is found
                                ' only if the browser lists files.
                                Node.Expand()
                                Node = Node.Nodes.Cast(Of TreeNode).First(Function(Child) Child.Text = Name)
                            Next
                            Browser.tvwFileSystem.SelectedNode = Node
                            ' Setting SelectedNode raises AfterSelect, which enables OK; the click
                            ' then sets DialogResult to OK.
                            Browser.btnOK.PerformClick()
                        End Sub)
        Raise(Main.btnSourceFileOrFolder, "OnClick", EventArgs.Empty)
        Assert.Equal(Chosen, Main.cmbSourceFileOrFolder.Text)
        Assert.True(Main.btnOK.Enabled)

        WhenDialogOpens(Sub(Dialog) DirectCast(Dialog, clsFolderBrowserPlus).btnCancel.PerformClick())
        Raise(Main.btnSourceFileOrFolder, "OnClick", EventArgs.Empty)
        Assert.Equal(Chosen, Main.cmbSourceFileOrFolder.Text)
        ' This runs only if the asserts above pass.
        File.Delete(Chosen)
    End Sub

    <Fact>
    Public Sub TrayIconClick_HidesAndShowsTheWindow()
        Main.Show()
        ' The tray handler is private, so it is found and invoked through reflection with a sender
        ' and empty arguments.
        Dim TrayClick As Reflection.MethodInfo = GetType(frmMain).GetMethod("nicIcon_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        TrayClick.Invoke(Main, {Main.nicIcon, EventArgs.Empty})
        Assert.False(Main.Visible)
        TrayClick.Invoke(Main, {Main.nicIcon, EventArgs.Empty})
        Assert.True(Main.Visible)
        ' The form is hidden rather than closed, since closing frmMain would end the test process.
        Main.Hide()
    End Sub

    <Fact>
    Public Sub InfoLink_ShowsTitleVersionAndCopyright()
        Dim Shown As String = ""
        WhenDialogOpens(Sub(Dialog)
                            With DirectCast(Dialog, frmInfo)
                                Shown = String.Join("|", .Text, .lblTitle.Text, .lblVersion.Text, .lblCopyright.Text)
                                .btnOK.PerformClick()
                            End With
                        End Sub)
        Raise(Main.lnkInfo, "OnClick", EventArgs.Empty)
        ' The expected string joins the dialog caption and its three labels with "|".
        Assert.Equal("Info|valsaLin|Version 1.0.0.0|Copyright © valsaLin", Shown)
    End Sub

End Class
