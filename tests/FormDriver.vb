' Runs the real MainForm the way the program does, in a throwaway working folder that holds
' "C:/ZenviNix Data" (read through MONO_IOMAP=all), and closes the message boxes it shows.
Public MustInherit Class FormDriver
    Implements IDisposable

    Private Const ServerKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Terminal Server Client\Default"
    Private ReadOnly OldDirectory As String = Environment.CurrentDirectory
    Protected ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly DataFolder As String = Path.Combine(WorkFolder, "C:", "ZenviNix Data")
    ' Each message box shown, as "caption: text", in the order they came.
    Protected ReadOnly Messages As New List(Of String)

    Protected Sub New()
        Directory.CreateDirectory(DataFolder)
        Environment.CurrentDirectory = WorkFolder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Terminal Server Client", False)
        Environment.CurrentDirectory = OldDirectory
        ' ZipFile.ExtractToDirectory leaves a folder literally named "C:\ZenviNix Data" here, which
        ' Directory.Delete can't reach under MONO_IOMAP=all.
        Process.Start("rm", "-rf """ & WorkFolder & """").WaitForExit()
    End Sub

    ' Enters the hosts as Remote Desktop's MRU0, MRU1, ... values, in place of any before.
    Protected Shared Sub SetServers(ParamArray hosts As String())
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Terminal Server Client", False)
        For i As Integer = 0 To hosts.Length - 1
            My.Computer.Registry.SetValue(ServerKey, "MRU" & i, hosts(i))
        Next
    End Sub

    Protected Shared Function Find(form As Form, name As String) As Control
        Return form.Controls(name)
    End Function

    ' Runs body on a thread of its own, as the program's UI thread, with a timer that reads and
    ' closes every message box, so that a quit which MainForm posts ends with that thread.
    Protected Sub OnUiThread(body As Action(Of MainForm))
        Dim failure As Exception = Nothing
        Dim ui As New Threading.Thread(
            Sub()
                Dim watcher As New Timer With {.Interval = 100}
                AddHandler watcher.Tick, AddressOf CloseMessageBoxes
                watcher.Start()
                Try
                    Dim form As New MainForm()
                    form.Show()
                    Application.DoEvents()
                    body(form)
                Catch ex As Exception
                    failure = ex
                Finally
                    watcher.Dispose()
                End Try
            End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ui.Join(TimeSpan.FromMinutes(1)) Then
            ui.Abort()
            ui.Join()
            Throw New TimeoutException("The form is still busy after a minute")
        End If
        If failure IsNot Nothing Then Throw New Exception("On the UI thread", failure)
    End Sub

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If open.GetType().Name = "MessageBoxForm" Then
                Dim text As Object = open.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(open)
                Messages.Add(open.Text & ": " & text)
                open.Close()
            End If
        Next
    End Sub
End Class
