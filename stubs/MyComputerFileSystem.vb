' Stand-in for two members of Visual Basic's My.Computer.FileSystem, compiled in only where the
' build is not on Windows (EditPhotoInfo.vbproj). Under Mono, CopyFile(..., UIOption) and
' DeleteFile(..., UIOption, RecycleOption) fail on existing files, which stopped delete, move, copy
' and the panorama page's script copy. My.MyComputer is a partial class: its FileSystem here is this
' class, which does the work of those two calls itself and hands every other call the program makes
' on to Visual Basic's FileSystem, so no calling line changes.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Namespace My

    Partial Friend Class MyComputer
        Private ReadOnly _FileSystem As New FileSystemStandIn

        Public Shadows ReadOnly Property FileSystem() As FileSystemStandIn
            Get
                Return _FileSystem
            End Get
        End Property
    End Class

    Friend Class FileSystemStandIn

        ''' <summary>
        ''' Copies a file. An existing destination is replaced only when the user says so; No throws
        ''' OperationCanceledException, as the shell's dialog does.
        ''' </summary>
        Public Sub CopyFile(ByVal SourceFileName As String, ByVal DestinationFileName As String, ByVal ShowUI As UIOption)
            If File.Exists(DestinationFileName) Then
                If MsgBox(String.Format("Replace {0}?", DestinationFileName), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Throw New OperationCanceledException()
                End If
            End If
            File.Copy(SourceFileName, DestinationFileName, True)
        End Sub

        ''' <summary>
        ''' Deletes a file; SendToRecycleBin moves it to the user's trash folder (the freedesktop.org
        ''' trash: Trash/files with its Trash/info record), from where it can be restored.
        ''' </summary>
        Public Sub DeleteFile(ByVal FileName As String, ByVal ShowUI As UIOption, ByVal Recycle As RecycleOption)
            If Recycle = RecycleOption.DeletePermanently Then
                File.Delete(FileName)
                Exit Sub
            End If
            Dim DataHome As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
            If String.IsNullOrEmpty(DataHome) Then DataHome = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share")
            Dim Trash As String = Path.Combine(DataHome, "Trash")
            Directory.CreateDirectory(Path.Combine(Trash, "files"))
            Directory.CreateDirectory(Path.Combine(Trash, "info"))
            Dim Name As String = Path.GetFileName(FileName)
            Dim Nr As Integer = 1
            Do While File.Exists(Path.Combine(Trash, "files", Name)) OrElse File.Exists(Path.Combine(Trash, "info", Name & ".trashinfo"))
                Nr += 1
                Name = Path.GetFileNameWithoutExtension(FileName) & "." & Nr.ToString & Path.GetExtension(FileName)
            Loop
            File.WriteAllText(Path.Combine(Trash, "info", Name & ".trashinfo"), "[Trash Info]" & vbLf &
                              "Path=" & Uri.EscapeUriString(Path.GetFullPath(FileName)) & vbLf &
                              "DeletionDate=" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            File.Move(FileName, Path.Combine(Trash, "files", Name))
        End Sub

        ' Handed on to Visual Basic's FileSystem, which does these under Mono.

        Public Sub CopyFile(ByVal SourceFileName As String, ByVal DestinationFileName As String, ByVal Overwrite As Boolean)
            FileIO.FileSystem.CopyFile(SourceFileName, DestinationFileName, Overwrite)
        End Sub

        Public Sub DeleteFile(ByVal FileName As String)
            FileIO.FileSystem.DeleteFile(FileName)
        End Sub

        Public Sub CopyDirectory(ByVal SourceDirectoryName As String, ByVal DestinationDirectoryName As String, ByVal Overwrite As Boolean)
            FileIO.FileSystem.CopyDirectory(SourceDirectoryName, DestinationDirectoryName, Overwrite)
        End Sub

        Public Sub CreateDirectory(ByVal DirectoryName As String)
            FileIO.FileSystem.CreateDirectory(DirectoryName)
        End Sub

        Public Sub RenameFile(ByVal File As String, ByVal NewName As String)
            FileIO.FileSystem.RenameFile(File, NewName)
        End Sub

        Public Function CombinePath(ByVal BaseDirectory As String, ByVal RelativePath As String) As String
            Return FileIO.FileSystem.CombinePath(BaseDirectory, RelativePath)
        End Function

        Public Function DirectoryExists(ByVal Directory As String) As Boolean
            Return FileIO.FileSystem.DirectoryExists(Directory)
        End Function

        Public Function FileExists(ByVal File As String) As Boolean
            Return FileIO.FileSystem.FileExists(File)
        End Function

        Public Function GetName(ByVal Path As String) As String
            Return FileIO.FileSystem.GetName(Path)
        End Function

        Public ReadOnly Property CurrentDirectory() As String
            Get
                Return FileIO.FileSystem.CurrentDirectory
            End Get
        End Property

    End Class

End Namespace
