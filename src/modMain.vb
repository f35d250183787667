Module modMain

    ''' <summary>
    ''' The web address of the SkyDrive website.
    ''' </summary>
    Public Const SDInfo As String = "http://skydrive.live.com"

    ''' <summary>
    ''' The characters a zip password may hold: English letters, digits and the special characters
    ''' that ShowPasswordMessage lists.
    ''' </summary>
    Private Const ValidPasswordChars As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789?!.,;:()[]{}=*/+-$%&#~_ "

    Public Enum FSOType
        NotFound
        File
        Folder
    End Enum

    ''' <summary>
    ''' The program's title: window title, tray text, message box caption and default SkyDrive folder.
    ''' </summary>
    Public ReadOnly Property AppTitle As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    Public Function GetFSOType(ByVal Path As String) As FSOType
        If My.Computer.FileSystem.FileExists(Path) Then
            Return FSOType.File
        ElseIf My.Computer.FileSystem.DirectoryExists(Path) Then
            Return FSOType.Folder
        Else
            Return FSOType.NotFound
        End If
    End Function

    ''' <summary>
    ''' Splits a saved MRU list; "" gives an empty list.
    ''' </summary>
    Public Function String2StringCollection(ByVal Text As String, ByVal Separator As String) As StringCollection
        Dim List As New StringCollection
        If Text > "" Then
            List.AddRange(Split(Text, Separator))
        End If
        Return List
    End Function

    Public Function StringCollection2String(ByVal List As StringCollection, ByVal Separator As String) As String
        Dim Entries(List.Count - 1) As String
        List.CopyTo(Entries, 0)
        Return Join(Entries, Separator)
    End Function

    ''' <summary>
    ''' Refills the drop-down items from the list and keeps the box's current text.
    ''' </summary>
    Public Sub MruUpdateComboBox(ByVal ComboBox As ComboBox, ByVal List As StringCollection)
        Dim Text As String = ComboBox.Text
        With ComboBox
            .Items.Clear()
            For Each Entry As String In List
                .Items.Add(Entry)
            Next
            .Text = Text
        End With
    End Sub

    ''' <summary>
    ''' Puts the entry at the top, drops an equal entry (case-insensitive) and cuts the list to
    ''' MaxEntries.
    ''' </summary>
    Public Sub SaveToMruList(ByVal List As StringCollection, ByVal Entry As String, ByVal MaxEntries As Integer)
        For i As Integer = List.Count - 1 To 0 Step -1
            If String.Compare(List(i), Entry, True) = 0 Then
                List.RemoveAt(i)
            End If
        Next
        List.Insert(0, Entry)
        While List.Count > MaxEntries
            List.RemoveAt(List.Count - 1)
        End While
    End Sub

    ''' <summary>
    ''' True when every character is allowed; "" is valid, the password being optional.
    ''' </summary>
    Public Function IsValidPassword(ByVal Password As String) As Boolean
        For Each c As Char In Password
            If ValidPasswordChars.IndexOf(c) < 0 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Puts the text in double quotes for 7-Zip's command line.
    ''' </summary>
    Public Function SetBrackets(ByVal Text As String) As String
        Return """" & Text & """"
    End Function

    ''' <summary>
    ''' 7z.exe in the folder that 7-Zip's setup records, else 7z from the PATH.
    ''' </summary>
    Public Function GetSevenZipPathName() As String
        Dim SevenZipFolder As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\7-Zip", "Path", Nothing)
        If SevenZipFolder > "" Then
            Return My.Computer.FileSystem.CombinePath(SevenZipFolder, "7z.exe")
        End If
        Return "7z"
    End Function

End Module
