' Stand-in for the HgCo.WindowsLive.SkyDrive client library, which no registry here serves, for a
' service that can't be reached. It keeps the online storage in a folder on this machine: the folder
' named by the environment variable SKYDRIVE_ROOT, else "SkyDrive" in the user's temp folder. An
' account is a sub folder named after the Live ID, its sub folders are the root web folders and the
' files in them the web files. Sign-in is not rebuilt: the password is not checked. A missing storage
' folder stands for a service that can't be reached.

Namespace HgCo.WindowsLive.SkyDrive

    Public Enum WebFolderItemType
        Folder
        File
    End Enum

    Public Enum WebFolderCategoryType
        Others
    End Enum

    Public Enum WebFolderItemShareType
        Recipient
    End Enum

    Public Class WebFolderItemInfo
        Public Property Name As String
        Public Property ItemType As WebFolderItemType
        Friend Property Path As String
    End Class

    Public Class WebFolderInfo
        Inherits WebFolderItemInfo
    End Class

    Public Class WebFileInfo
        Inherits WebFolderItemInfo
    End Class

    Public Class LogOnFailedException
        Inherits Exception

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    Public Class OperationFailedException
        Inherits Exception

        Public Sub New(ByVal Message As String, Optional ByVal InnerException As Exception = Nothing)
            MyBase.New(Message, InnerException)
        End Sub
    End Class

    Public Class UploadWebFileProgressChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property ProgressPercentage As Integer

        Public Sub New(ByVal ProgressPercentage As Integer)
            Me.ProgressPercentage = ProgressPercentage
        End Sub
    End Class

    Public Class SkyDriveServiceClient

        Private Const UploadChunkSize As Integer = 65536

        Private myAccountFolder As String

        Public Event UploadWebFileProgressChanged As EventHandler(Of UploadWebFileProgressChangedEventArgs)

        ''' <summary>
        ''' This stub stores Timeout but no operation reads it, whereas the real client applies it
        ''' to its web requests.
        ''' </summary>
        Public Property Timeout As Integer

        Public Sub LogOn(ByVal Login As String, ByVal Password As String)
            Dim Root As String = Environment.GetEnvironmentVariable("SKYDRIVE_ROOT")
            If String.IsNullOrEmpty(Root) Then
                Root = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "SkyDrive")
            End If
            If Not Directory.Exists(Root) Then
                Throw New System.Net.WebException("The SkyDrive service can't be reached.")
            End If
            If String.IsNullOrEmpty(Login) Then
                Throw New LogOnFailedException("Logon failed: no Windows Live ID was given.")
            End If
            Dim AccountFolder As String = System.IO.Path.Combine(Root, Login)
            If Not Directory.Exists(AccountFolder) Then
                Throw New LogOnFailedException("Logon failed: there is no account for the Windows Live ID " & Login & ".")
            End If
            myAccountFolder = AccountFolder
        End Sub

        Public Function ListRootWebFolders() As WebFolderInfo()
            Return Storage(Function() Array.ConvertAll(Directory.GetDirectories(AccountFolder()), AddressOf NewFolderInfo))
        End Function

        ''' <summary>
        ''' Category and ShareType are ignored here and the folder is a plain local directory,
        ''' whereas the real client creates the web folder with that category and sharing.
        ''' </summary>
        Public Function CreateRootWebFolder(ByVal Name As String, ByVal Category As WebFolderCategoryType, ByVal ShareType As WebFolderItemShareType) As WebFolderInfo
            Dim FolderPath As String = ItemPath(AccountFolder(), Name)
            If Directory.Exists(FolderPath) Then
                Throw New OperationFailedException("The folder " & Name & " exists already.")
            End If
            Return Storage(Function() NewFolderInfo(Directory.CreateDirectory(FolderPath).FullName))
        End Function

        Public Function ListSubWebFolderItems(ByVal Folder As WebFolderInfo) As WebFolderItemInfo()
            Return Storage(Function()
                               Dim Items As New List(Of WebFolderItemInfo)
                               For Each SubFolder As String In Directory.GetDirectories(Folder.Path)
                                   Items.Add(NewFolderInfo(SubFolder))
                               Next
                               For Each FilePath As String In Directory.GetFiles(Folder.Path)
                                   Items.Add(New WebFileInfo With {.Name = System.IO.Path.GetFileName(FilePath), .ItemType = WebFolderItemType.File, .Path = FilePath})
                               Next
                               Return Items.ToArray()
                           End Function)
        End Function

        ''' <summary>Renames the item; the object passed in then stands for the renamed item.</summary>
        Public Sub RenameWebFolderItem(ByVal Item As WebFolderItemInfo, ByVal NewName As String)
            Dim NewPath As String = ItemPath(System.IO.Path.GetDirectoryName(Item.Path), NewName)
            If File.Exists(NewPath) OrElse Directory.Exists(NewPath) Then
                Throw New OperationFailedException("The folder holds " & NewName & " already.")
            End If
            Storage(Function()
                        If Item.ItemType = WebFolderItemType.File Then
                            File.Move(Item.Path, NewPath)
                        Else
                            Directory.Move(Item.Path, NewPath)
                        End If
                        Return True
                    End Function)
            Item.Name = NewName
            Item.Path = NewPath
        End Sub

        Public Sub DeleteWebFile(ByVal WebFile As WebFileInfo)
            If Not File.Exists(WebFile.Path) Then
                Throw New OperationFailedException("The file " & WebFile.Name & " was not found.")
            End If
            Storage(Function()
                        File.Delete(WebFile.Path)
                        Return True
                    End Function)
        End Sub

        ''' <summary>Copies the file into the folder in pieces and reports the progress as it goes.</summary>
        Public Sub UploadWebFile(ByVal LocalFile As String, ByVal Folder As WebFolderInfo)
            Dim Name As String = System.IO.Path.GetFileName(LocalFile)
            Dim TargetPath As String = ItemPath(Folder.Path, Name)
            If File.Exists(TargetPath) OrElse Directory.Exists(TargetPath) Then
                Throw New OperationFailedException("The folder " & Folder.Name & " holds " & Name & " already.")
            End If
            Storage(Function()
                        Using Source As New FileStream(LocalFile, FileMode.Open, FileAccess.Read), Target As New FileStream(TargetPath, FileMode.CreateNew)
                            Dim Buffer(UploadChunkSize - 1) As Byte
                            Dim Done As Long = 0
                            Dim Percentage As Integer = 0
                            RaiseEvent UploadWebFileProgressChanged(Me, New UploadWebFileProgressChangedEventArgs(0))
                            Do
                                Dim Count As Integer = Source.Read(Buffer, 0, Buffer.Length)
                                If Count = 0 Then Exit Do
                                Target.Write(Buffer, 0, Count)
                                Done += Count
                                If CInt(Done * 100 \ Source.Length) > Percentage Then
                                    Percentage = CInt(Done * 100 \ Source.Length)
                                    RaiseEvent UploadWebFileProgressChanged(Me, New UploadWebFileProgressChangedEventArgs(Percentage))
                                End If
                            Loop
                            If Percentage < 100 Then
                                RaiseEvent UploadWebFileProgressChanged(Me, New UploadWebFileProgressChangedEventArgs(100))
                            End If
                        End Using
                        Return True
                    End Function)
        End Sub

        Private Function AccountFolder() As String
            If myAccountFolder Is Nothing Then
                Throw New OperationFailedException("Not logged on.")
            End If
            Return myAccountFolder
        End Function

        Private Shared Function ItemPath(ByVal Folder As String, ByVal Name As String) As String
            If String.IsNullOrEmpty(Name) OrElse Name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then
                Throw New OperationFailedException("The name " & Name & " is not valid.")
            End If
            Return System.IO.Path.Combine(Folder, Name)
        End Function

        Private Shared Function NewFolderInfo(ByVal FolderPath As String) As WebFolderInfo
            Return New WebFolderInfo With {.Name = System.IO.Path.GetFileName(FolderPath), .ItemType = WebFolderItemType.Folder, .Path = FolderPath}
        End Function

        ''' <summary>Runs a storage operation; what the file system refuses becomes an OperationFailedException.</summary>
        Private Shared Function Storage(Of T)(ByVal Operation As Func(Of T)) As T
            Try
                Return Operation()
            Catch ex As IOException
                Throw New OperationFailedException(ex.Message, ex)
            Catch ex As UnauthorizedAccessException
                Throw New OperationFailedException(ex.Message, ex)
            End Try
        End Function

    End Class

End Namespace
