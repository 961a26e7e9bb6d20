''' <summary>
''' Checks what MainForm shows when it starts: a status label made from the first line of
''' dbBackup.log, or Never when that file is absent, and a server list filtered from the Remote
''' Desktop MRU values, with a Missing Server Info message when no host qualifies. Each OnUiThread
''' call builds a new form, so changes between calls apply at the next start.
''' </summary>
Public Class StartTests
    Inherits FormDriver

    <Fact>
    Public Sub StatusShowsTheFirstLineOfTheBackupLogOrNever()
        SetServers("srv1.vendor.example")
        File.WriteAllLines(Path.Combine(DataFolder, "dbBackup.log"), {"File modification date 12/01/2026 03:00:00", "Operation Completed"})
        OnUiThread(Sub(form)
                       Assert.Equal("Fetch ZenviNix Data Utility Version 1.3", form.Text)
                       Assert.Equal("Local data current as of: 12/01/2026 03:00:00", Find(form, "lblStatus").Text)
                   End Sub)
        File.Delete(Path.Combine(DataFolder, "dbBackup.log"))
        OnUiThread(Sub(form) Assert.Equal("Local data current as of: Never", Find(form, "lblStatus").Text))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub OnlyVendorServersAreListedAndNoneIsMissingServerInfo()
        ' The unlisted host sits between the others, showing that it is dropped while the rest
        ' keep their order.
        SetServers("srv1.vendor.example", "other.host.test", "srv2.vendor.example")
        OnUiThread(Sub(form)
                       Dim servers As ComboBox = Find(form, "ComboBoxServers")
                       Assert.True(servers.Visible)
                       Assert.Equal({"srv1.vendor.example", "srv2.vendor.example"}, servers.Items.Cast(Of String))
                       Assert.Equal("srv1.vendor.example", servers.Text)
                   End Sub)
        Assert.Empty(Messages)

        SetServers("other.host.test")
        OnUiThread(Sub(form) Assert.Equal(0, form.TotalServers))
        Assert.Equal({"Missing Server Info: No ZenviNix server information is available. Please connect to" & vbCrLf &
                      "your server using a ZenviNix application and then try again."}, Messages)
    End Sub
End Class
