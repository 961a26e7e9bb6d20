' Stand-in for the Remote Desktop client (mstsc) and for the ZenviNix server's GetZenviNixData
' RemoteApp, which can't be had here. The servers are folders: the setting ZENVINIX_SERVERS names
' a folder with one subfolder per host name, holding that server's ZenviNix_File_Server.accdb,
' the other files of its export and, once made, its dbBackup.zip.
Module Program

    Function Main(args As String()) As Integer
        ' The .rdp path comes as the program writes it, e.g. C:\ZenviNix Data\temp.rdp, and is
        ' read as its own file calls read it under MONO_IOMAP=all: relative to this folder.
        Dim rdpFile As String = args(0).Replace("\", "/")
        Dim settings As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines(rdpFile)
            Dim parts As String() = line.Split({":"c}, 3)
            If parts.Length = 3 Then settings(parts(0)) = parts(2)
        Next
        Dim host As String = settings("full address")
        Dim server As String = Path.Combine(If(Environment.GetEnvironmentVariable("ZENVINIX_SERVERS"), ""), host)
        If Not Directory.Exists(server) Then
            Console.Error.WriteLine("Can't reach " & host & ": there is no server folder " & server)
            Return 1
        End If
        If settings.ContainsKey("remoteapplicationmode") AndAlso settings("remoteapplicationmode") = "1" AndAlso
           settings("remoteapplicationprogram") = "||GetZenviNixData" Then
            GetZenviNixData(server, Path.GetDirectoryName(Path.GetFullPath(rdpFile)))
        Else
            Console.WriteLine("Remote desktop session to " & host & " opened.")
        End If
        Return 0
    End Function

    ' The RemoteApp's work, with the client folder reached through the redirected drive.
    Sub GetZenviNixData(server As String, client As String)
        Dim database As String = Path.Combine(server, "ZenviNix_File_Server.accdb")
        Dim serverZip As String = Path.Combine(server, "dbBackup.zip")
        If File.Exists(Path.Combine(client, "refresh.flg")) OrElse Not File.Exists(serverZip) Then
            File.WriteAllLines(Path.Combine(client, "zip.log"), {CStr(New FileInfo(database).Length)})
            Dim export As String() = Directory.GetFiles(server).Where(Function(f) f <> serverZip).ToArray()
            File.Delete(serverZip)
            Using zip As ZipArchive = ZipFile.Open(serverZip, ZipArchiveMode.Create)
                For Each f As String In export
                    zip.CreateEntryFromFile(f, Path.GetFileName(f))
                Next
            End Using
        End If
        File.Copy(serverZip, Path.Combine(client, "dbBackup.zip"), True)
        File.WriteAllLines(Path.Combine(client, "dbBackup.log"),
                           {"File modification date " & File.GetLastWriteTime(database), "Operation Completed"})
    End Sub
End Module
