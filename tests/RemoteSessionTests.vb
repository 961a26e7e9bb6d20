' Fetch Data and Connect through MainForm's buttons, with the stand-in mstsc of stubs/ on PATH
' and its servers in a folder of this test's.
Public Class RemoteSessionTests
    Inherits FormDriver

    ''' <summary>
    ''' The client program in stubs/RemoteDesktopClient treats each subfolder here as a server named
    ''' by its host, and the folder sits inside WorkFolder so Dispose's rm -rf removes it.
    ''' </summary>
    Private ReadOnly Servers As String = Path.Combine(WorkFolder, "servers")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Servers, "srv1.vendor.example"))
        Directory.CreateDirectory(Path.Combine(Servers, "srv2.vendor.example"))
        ' Set on this process so that the client program MainForm starts inherits it and looks its
        ' hosts up under Servers.
        Environment.SetEnvironmentVariable("ZENVINIX_SERVERS", Servers)
        ' The registry order sets the combo box order, so index 1 below is srv2.vendor.example.
        SetServers("srv1.vendor.example", "srv2.vendor.example")
    End Sub

    Private Function ServerFile(host As String, name As String) As String
        Return Path.Combine(Servers, host, name)
    End Function

    Private Sub Fetch(Optional refresh As Boolean = False)
        OnUiThread(Sub(form)
                       CType(Find(form, "ComboBoxServers"), ComboBox).SelectedIndex = 1
                       ' The client program rebuilds the server's dbBackup.zip only when
                       ' refresh.flg is in the client folder or the zip does not exist yet;
                       ' otherwise it copies the old zip.
                       CType(Find(form, "RefreshData"), CheckBox).Checked = refresh
                       CType(Find(form, "FetchData"), Button).PerformClick()
                   End Sub)
    End Sub

    <Fact>
    Public Sub FetchDataDownloadsTheChosenServersDatabaseUnderItsPrefix()
        ' The server has no zip yet, so the first fetch builds one from every file in its folder,
        ' tables.xml included.
        File.WriteAllBytes(ServerFile("srv2.vendor.example", "ZenviNix_File_Server.accdb"), {2, 0, 2, 6})
        File.WriteAllText(ServerFile("srv2.vendor.example", "tables.xml"), "<tables/>")
        Fetch()
        ' The local name is the host's first label, "srv2", in front of the database's name with
        ' its underscores turned to spaces.
        Assert.Equal({2, 0, 2, 6}, File.ReadAllBytes(Path.Combine(DataFolder, "srv2ZenviNix File Server.accdb")))
        ' Each of these was written into the data folder during the fetch (temp.rdp by the form,
        ' zip.log by the client program, tables.xml by extraction) and must be gone afterwards.
        For Each workFile As String In {"temp.rdp", "refresh.flg", "zip.log", "tables.xml"}
            Assert.False(File.Exists(Path.Combine(DataFolder, workFile)), workFile)
        Next
        Assert.Equal({"Function Complete: File server successfully downloaded as: " & vbCrLf & vbCrLf &
                      "C:\ZenviNix Data\srv2ZenviNix File Server.accdb" & vbCrLf & vbCrLf &
                      "You can now use local copies of ZenviNix Manager and ZenviNix Client for reporting."}, Messages)
    End Sub

    <Fact>
    Public Sub RefreshZipFileMakesTheServersZipAnewFromItsChangedDatabase()
        File.WriteAllBytes(ServerFile("srv2.vendor.example", "ZenviNix_File_Server.accdb"), {1})
        Fetch()
        ' Without refresh the client program would copy the zip it built on the first fetch, still
        ' holding {1}.
        File.WriteAllBytes(ServerFile("srv2.vendor.example", "ZenviNix_File_Server.accdb"), {1, 2})
        Fetch(refresh:=True)
        Assert.Equal({1, 2}, File.ReadAllBytes(Path.Combine(DataFolder, "srv2ZenviNix File Server.accdb")))
    End Sub

    <Fact>
    Public Sub FetchDataKeepsTheLocalCopyWhenTheServersZipIsDamaged()
        File.WriteAllBytes(ServerFile("srv2.vendor.example", "ZenviNix_File_Server.accdb"), {2})
        ' A zip exists and refresh is off, so the client program copies this text unchanged and
        ' extraction fails.
        File.WriteAllText(ServerFile("srv2.vendor.example", "dbBackup.zip"), "damaged")
        File.WriteAllBytes(Path.Combine(DataFolder, "srv2ZenviNix File Server.accdb"), {1})
        Fetch()
        Assert.Equal({1}, File.ReadAllBytes(Path.Combine(DataFolder, "srv2ZenviNix File Server.accdb")))
        Assert.StartsWith("Unexpected Error: ", Assert.Single(Messages))
    End Sub

    <Fact>
    Public Sub CancelEndsAFetchFromAServerThatNeverAnswersWithNoMessage()
        ' With no folder for srv2 the client program exits with code 1 before writing
        ' dbBackup.log, so the form keeps waiting.
        Directory.Delete(Path.Combine(Servers, "srv2.vendor.example"))
        OnUiThread(Sub(form)
                       ' A Windows Forms timer ticks only while the UI thread pumps messages, so
                       ' this click can only happen if the form's wait keeps its message loop
                       ' running.
                       Dim clickCancel As New Timer With {.Interval = 3000}
                       AddHandler clickCancel.Tick, Sub()
                                                        clickCancel.Stop()
                                                        CType(Find(form, "CloseApp"), Button).PerformClick()
                                                    End Sub
                       clickCancel.Start()
                       CType(Find(form, "ComboBoxServers"), ComboBox).SelectedIndex = 1
                       CType(Find(form, "FetchData"), Button).PerformClick()
                   End Sub)
        Assert.True(File.Exists(Path.Combine(DataFolder, "cancel.log")))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ConnectRunsTheRemoteDesktopClientOnADesktopSessionFile()
        Dim output As String = Path.Combine(WorkFolder, "stdout.txt")
        OnUiThread(Sub(form) WithStandardOutputIn(output, AddressOf CType(Find(form, "RDP"), Button).PerformClick))
        Dim settings As String() = File.ReadAllLines(Path.Combine(DataFolder, "Remote.rdp"))
        Assert.Contains("full address:s:srv1.vendor.example", settings)
        ' Without remoteapplicationmode the client program opens a plain session and prints one
        ' line instead of fetching data.
        Assert.DoesNotContain(settings, Function(line) line.StartsWith("remoteapplicationmode"))
        ' The client program may still be running after the click returns, so the file is polled
        ' for its line end for up to 20 seconds.
        Dim deadline As Date = Now.AddSeconds(20)
        While Not File.ReadAllText(output).Contains(vbLf) AndAlso Now < deadline
            Threading.Thread.Sleep(100)
        End While
        Assert.Equal("Remote desktop session to srv1.vendor.example opened." & vbLf, File.ReadAllText(output))
    End Sub

    Private Declare Function open Lib "libc" (path As String, flags As Integer, mode As Integer) As Integer
    Private Declare Function dup Lib "libc" (fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (fd As Integer, fd2 As Integer) As Integer
    Private Declare Function close Lib "libc" (fd As Integer) As Integer

    ' Runs action with this process's standard output going to a file, so that a program it
    ' starts writes there; Console.SetOut can't reach a child's output. Only for the moment of
    ' the start, so that the test runner's own output goes on to the console.
    Private Shared Sub WithStandardOutputIn(file As String, action As Action)
        ' dup(1) keeps a second descriptor for the real standard output so it can be restored
        ' afterwards.
        Dim saved As Integer = dup(1)
        Dim target As Integer = open(file, &H241, &O644) ' O_WRONLY Or O_CREAT Or O_TRUNC
        ' Descriptor 1 now refers to the file, and a child started meanwhile inherits it.
        dup2(target, 1)
        close(target)
        Try
            action()
        Finally
            dup2(saved, 1)
            close(saved)
        End Try
    End Sub
End Class
