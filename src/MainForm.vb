' Windows form that copies a database from a remote server over Remote Desktop and keeps it under
' C:\ZenviNix Data. On load, ReadRegistryValues collects matching server names from the Remote
' Desktop client's MRU registry values into ServerArray, and the load handler shows the date kept
' in dbBackup.log from the last run. FetchData_Click writes a RemoteApp .rdp file, starts mstsc,
' then polls the data folder every two seconds, judging progress only by which marker files exist,
' before extracting and renaming the .accdb and exiting. RDP_Click opens a full desktop session
' instead, and CloseApp_Click writes cancel.log, which stops a running poll loop.
Imports System.IO
Imports System.IO.Compression

Public Class MainForm

    Public oWrite As StreamWriter
    Public oRead As StreamReader
    ''' <summary>
    ''' Instance field initializers run in declaration order, so FolderPath is set before the path
    ''' fields below are built from it.
    ''' </summary>
    Public FolderPath As String = "C:\ZenviNix Data"
    Public CancelLogName As String = FolderPath & "\" & "cancel.log"
    Public FileModDate As String = ""
    Public ZipFullFilename As String = FolderPath & "\" & "dbBackup.zip"
    Public LogName As String = FolderPath & "\" & "dbBackup.log"
    Public tRDPFile As String = FolderPath & "\" & "temp.rdp"
    Public RemoteRDPFile As String = FolderPath & "\" & "Remote.rdp"
    Public RefreshFlag As String = FolderPath & "\" & "refresh.flg"
    Public ZipLogname As String = FolderPath & "\" & "zip.log"
    Public ZenviNixServer As String
    Public ZenviNixUser As String
    ''' <summary>
    ''' ServerArray and UserArray hold indices 0 to 9, so at most ten servers can be recorded;
    ''' TotalServers counts the filled slots.
    ''' </summary>
    Public ServerArray(9) As String
    Public UserArray(9) As String
    Public TotalServers As Integer = 0
    Public Const VersionNumber As String = "1.3"

    ''' <summary>
    ''' Writes cancel.log before exiting; while FetchData_Click is polling, DoEvents lets this click
    ''' run, and the loop's check for cancel.log ends it. On Error Resume Next lets each step run
    ''' even when an earlier one fails, e.g. when temp.rdp does not exist.
    ''' </summary>
    Private Sub CloseApp_Click(sender As System.Object, e As System.EventArgs) Handles CloseApp.Click
        On Error Resume Next
        oWrite = File.CreateText(CancelLogName)
        oWrite.Close()
        oWrite = Nothing
        Kill(tRDPFile)
        Application.ExitThread()
        System.Threading.Thread.ResetAbort()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' The polling below takes its state only from files in FolderPath, and mstsc is started with
    ''' Shell, which returns at once, so this loop is what waits for the remote work to finish.
    ''' </summary>
    Private Sub FetchData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FetchData.Click
        Dim StartDateTime As DateTime = Now
        Dim ServerPrefix As String = ""
        Dim OneSecDiff As Long = 0
        Dim TimeRemaining As Long = 0
        Try
            Me.CloseApp.Text = "&Cancel"
            If (Dir(FolderPath, vbDirectory)) = "" Then MkDir(FolderPath)
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Verify that you have a folder named 'C:\ZenviNix Data' and then try again.", , "Error Creating Directory")
            Application.Exit()
        End Try

        ' The previous run's files are deleted first because the loop reacts to their presence; a
        ' leftover dbBackup.log would end the wait on the first pass.
        Try
            Kill(LogName)
        Catch
        End Try
        Try
            Kill(CancelLogName)
        Catch ex As Exception
        End Try

        Try
            Kill(ZipFullFilename)
        Catch ex As Exception
        End Try

        Try
            Kill(tRDPFile)
        Catch ex As Exception
        End Try

        Try
            Kill(RefreshFlag)
        Catch ex As Exception
        End Try

        Try
            If TotalServers > 1 Then
                ' Combo text with no dot makes InStr return 0 and the Mid length -1, so Mid throws
                ' and the Catch below reports the error.
                ZenviNixServer = ComboBoxServers.Text
                ' The part before the first dot becomes the local file prefix, e.g.
                ' "srv1.vendor.example" gives "srv1". With one server ServerPrefix stays "", so no
                ' prefix is added.
                ServerPrefix = Mid(ZenviNixServer, 1, InStr(ZenviNixServer, ".") - 1)
            Else
                ZenviNixServer = ServerArray(0)
            End If
            If Me.RefreshData.Checked Then
                ' An empty marker file; its presence is the only record of the checkbox, and it is
                ' deleted at the start and the end of the fetch.
                oWrite = File.CreateText(RefreshFlag)
                oWrite.Close()
                oWrite = Nothing
            End If
            oWrite = File.CreateText(tRDPFile)
            oWrite.WriteLine("redirectclipboard:i:0")
            oWrite.WriteLine("redirectposdevices:i:0")
            oWrite.WriteLine("redirectprinters:i:0")
            oWrite.WriteLine("redirectcomports:i:0")
            oWrite.WriteLine("redirectsmartcards:i:0")
            oWrite.WriteLine("devicestoredirect:s:*")
            oWrite.WriteLine("drivestoredirect:s:*")
            oWrite.WriteLine("redirectdrives:i:1")
            oWrite.WriteLine("session bpp:i:16")
            oWrite.WriteLine("span monitors:i:0")
            oWrite.WriteLine("prompt for credentials on client:i:1")
            ' RemoteApp mode runs only GetZenviNixData rather than a desktop. RDP_Click leaves
            ' this out to open a full session.
            oWrite.WriteLine("remoteapplicationmode:i:1")
            oWrite.WriteLine("server port:i:3389")
            oWrite.WriteLine("authentication level:i:2")
            oWrite.WriteLine("allow font smoothing:i:1")
            oWrite.WriteLine("promptcredentialonce:i:1")
            oWrite.WriteLine("gatewayusagemethod:i:2")
            oWrite.WriteLine("gatewayprofileusagemethod:i:0")
            oWrite.WriteLine("gatewaycredentialssource:i:0")
            oWrite.WriteLine("full address:s:" & ZenviNixServer)
            oWrite.WriteLine("alternate shell:s:||GetZenviNixData")
            oWrite.WriteLine("remoteapplicationprogram:s:||GetZenviNixData")
            oWrite.WriteLine("gatewayhostname:s:")
            oWrite.WriteLine("remoteapplicationname:s:GetZenviNixData.exe")
            oWrite.WriteLine("remoteapplicationcmdline:s:")
            oWrite.Close()
            oWrite = Nothing
            ' The path is quoted with Chr(34) because FolderPath contains a space.
            Shell("mstsc " & Chr(34) & tRDPFile & Chr(34), AppWinStyle.MinimizedFocus)
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Restart the application and then try again.", , "Unexpected Error")
            Application.Exit()
            Exit Sub
        End Try
        'Now check to see if the zip file exists - if it does, we need to do some extra stuff
        Try
            While 1 = 1
                ' Checked in order: the zip counts as downloading, zip.log alone as zipping, and
                ' neither as still connecting.
                If (Dir(ZipFullFilename)) <> "" Then
                    Me.lblStatus.Text = "Downloading file from server ... "
                ElseIf (Dir(ZipLogname)) <> "" Then
                    Try
                        oRead = New System.IO.StreamReader(ZipLogname)
                        ' The first line is converted implicitly to Long; if the read or
                        ' conversion fails, OneSecDiff keeps its earlier value, starting at 0.
                        OneSecDiff = oRead.ReadLine
                        oRead.Close()
                        oRead = Nothing
                    Catch ex As Exception
                        If oRead IsNot Nothing Then oRead.Close()
                        oRead = Nothing
                    End Try
                    ' For example, a value of 9140000 adds 10, so after 12 seconds TimeRemaining
                    ' is 30 + 10 - 12 = 28.
                    TimeRemaining = 30 + CLng(OneSecDiff / 914000) - DateDiff(DateInterval.Second, StartDateTime, Now)
                    If TimeRemaining > 0 Then
                        Me.lblStatus.Text = "Updating zip file - approximately " & TimeRemaining & " seconds remaining."
                    Else
                        Me.lblStatus.Text = "Updating zip file - almost done..."
                    End If
                Else
                    Me.lblStatus.Text = "Connecting to server ..."
                    ' StartDateTime is reset on every pass while neither file exists, so both the
                    ' estimate and the timeout count from the last such pass rather than from the
                    ' click.
                    StartDateTime = Now
                End If
                Me.Refresh()
                If (Dir(CancelLogName)) <> "" Then
                    Application.ExitThread()
                    Application.Exit()
                    Exit Sub
                End If
                Application.DoEvents()
                ' Two seconds per pass, so the 2400-second limit below is roughly 1200 passes
                ' after the reset point.
                System.Threading.Thread.Sleep(2000)

                If DateDiff(DateInterval.Second, StartDateTime, Now) > 2400 Then
                    MsgBox("Error copying data - process has timed out. Verify your internet connection," & vbCrLf & "restart the application, and then try again.", , "Timeout Error")
                    Application.ExitThread()
                    Application.Exit()
                    Exit Sub
                End If
                ' dbBackup.log ends the wait; it is never deleted at the end, so MainForm_Load
                ' reads it on the next start.
                If (Dir(LogName)) <> "" Then
                    Exit While
                End If
            End While

            Me.lblStatus.Text = "Download complete - Unzipping file..."
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Restart the application and then try again.", , "Unexpected Error")
        End Try

        ' ExtractToDirectory throws if an entry's file already exists, so that name is removed
        ' first. Rename throws if the target name exists, so the local copy is removed only once
        ' the extraction has worked, and is kept when no new zip came or it is damaged.
        Try
            Kill(FolderPath & "\ZenviNix_File_Server.accdb")
        Catch
        End Try
        Try
           Kill(FolderPath & "\*.xml")
        Catch
        End Try

        Try
            ' Extraction puts the contents into FolderPath, where the underscored .accdb name and
            ' the .xml files were just cleared.
            ZipFile.ExtractToDirectory(ZipFullFilename, FolderPath)
            Try
                If ServerPrefix = "" Then
                    Kill(FolderPath & "\" & "ZenviNix File Server.accdb")
                Else
                    Kill(FolderPath & "\" & ServerPrefix & "ZenviNix File Server.accdb")
                End If
            Catch
            End Try
            ' Adds the server prefix and swaps underscores for spaces, e.g. "srv1ZenviNix File
            ' Server.accdb".
            Rename(FolderPath & "\ZenviNix_File_Server.accdb", FolderPath & "\" & ServerPrefix & "ZenviNix File Server.accdb")
            Me.lblStatus.Text = "Download completed successfully."
            Me.Refresh()
            MsgBox("File server successfully downloaded as: " & vbCrLf & vbCrLf & FolderPath & "\" & ServerPrefix & "ZenviNix File Server.accdb" & vbCrLf & vbCrLf & "You can now use local copies of ZenviNix Manager and ZenviNix Client for reporting.", , "Function Complete")
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Restart the application and then try again.", , "Unexpected Error")
        End Try

        Try
            ' Same file as ZipFullFilename, since Windows paths ignore case.
            Kill(FolderPath & "\dbbackup.zip")
        Catch
        End Try
        Try
            Kill(FolderPath & "\*.xml")
        Catch
        End Try

        Try
            Kill(tRDPFile)
        Catch
        End Try

        Try
            Kill(RemoteRDPFile)
        Catch
        End Try

        Try
            Kill(RefreshFlag)
        Catch
        End Try

        Try
            Kill(ZipLogname)
        Catch
        End Try


        ' The app closes after a single fetch attempt, whether or not it worked.
        Application.Exit()

    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error Resume Next
        Process.Start("http://vendor.example/downloads.aspx", &H1000)
    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error Resume Next
        Process.Start("http://help.vendor.example", &H1000)
    End Sub

    ''' <summary>
    ''' FetchData_Click never deletes dbBackup.log at its end, so its first line carries the result
    ''' of the last fetch into this caption; a missing or unreadable file shows "Never".
    ''' </summary>
    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Fetch ZenviNix Data Utility Version " & VersionNumber
        If (Dir(LogName)) <> "" Then
            Try
                oRead = New System.IO.StreamReader(LogName)
                FileModDate = oRead.ReadLine
                oRead.Close()
                oRead = Nothing
                'get rid of unecessary text
                FileModDate = Trim(Replace(FileModDate, "File modification date", ""))
                FileModDate = Trim(Replace(FileModDate, "Operation Completed", ""))
            Catch ex As Exception
                FileModDate = "Never"
            End Try
        Else
            FileModDate = "Never"
        End If
        Me.lblStatus.Text = "Local data current as of: " & FileModDate
        ' Once this has run, TotalServers is the number of servers found; with none, the form
        ' closes.
        ReadRegistryValues()
        If TotalServers = 0 Then
            MsgBox("No ZenviNix server information is available. Please connect to" & vbCrLf & "your server using a ZenviNix application and then try again.", MsgBoxStyle.SystemModal, "Missing Server Info")
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' The return value is always 0 and is ignored; the function works through ServerArray,
    ''' UserArray, TotalServers and the form controls.
    ''' </summary>
    Function ReadRegistryValues() As Integer
        Dim i As Integer = 0
        ' Any error jumps to Failure, which skips the combo box and focus setup.
        On Error GoTo Failure
        For i = 0 To 100
            ' Reads MRU0 to MRU100; a missing value gives Nothing, which does not match the
            ' pattern and is skipped.
            ZenviNixServer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Terminal Server Client\Default", "MRU" & i.ToString, Nothing)
            If (ZenviNixServer Like "*.vendor.example") Then
                ServerArray(TotalServers) = ZenviNixServer
                ' UsernameHint is read from the per-server key under the same matched name and
                ' stored at the same index as the server.
                ZenviNixUser = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Terminal Server Client\Servers\" & ZenviNixServer, "UsernameHint", Nothing)
                UserArray(TotalServers) = ZenviNixUser
                TotalServers += 1
            End If
        Next
        ' The combo box is shown only when there is a choice; with one server the fetch and RDP
        ' handlers use ServerArray(0) directly.
        If TotalServers > 1 Then
            ComboBoxServers.Visible = True
            ' Indices run 1 to TotalServers so that i - 1 covers the filled slots 0 to
            ' TotalServers - 1.
            For i = 1 To TotalServers
                Me.ComboBoxServers.Items.Add(Me.ServerArray(i - 1))
            Next
            Me.ComboBoxServers.Text = ServerArray(0)
            Me.ComboBoxServers.Select()
        Else
            Me.FetchData.Select()
        End If
Failure:
        Return 0
    End Function

    ''' <summary>
    ''' Opens a full desktop session and does not wait for it, so the close button reads Exit rather
    ''' than Cancel and no marker files are involved.
    ''' </summary>
    Private Sub RDP_Click(sender As System.Object, e As System.EventArgs) Handles RDP.Click
        Dim ServerPrefix As String = ""
        Try
            Me.CloseApp.Text = "E&xit"
            If (Dir(FolderPath, vbDirectory)) = "" Then MkDir(FolderPath)
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Verify that you have a folder named 'C:\ZenviNix Data' and then try again.", , "Error Creating Directory")
            Application.Exit()
        End Try
        Try
            Kill(RemoteRDPFile)
        Catch
        End Try

        Try
            If TotalServers > 1 Then
                ZenviNixServer = ComboBoxServers.Text
                ServerPrefix = Mid(ZenviNixServer, 1, InStr(ZenviNixServer, ".") - 1)
            Else
                ZenviNixServer = ServerArray(0)
            End If
            ' Compared with temp.rdp, this file leaves out the RemoteApp lines and turns on
            ' clipboard and printer redirection, multiple monitors and screen mode 2.
            oWrite = File.CreateText(RemoteRDPFile)
            oWrite.WriteLine("redirectclipboard:i:1")
            oWrite.WriteLine("redirectprinters:i:1")
            oWrite.WriteLine("devicestoredirect:s:*")
            oWrite.WriteLine("drivestoredirect:s:*")
            oWrite.WriteLine("redirectdrives:i:1")
            oWrite.WriteLine("session bpp:i:16")
            oWrite.WriteLine("use multimon:i:1")
            oWrite.WriteLine("screen mode id:i:2")
            oWrite.WriteLine("prompt for credentials on client:i:1")
            oWrite.WriteLine("server port:i:3389")
            oWrite.WriteLine("authentication level:i:2")
            oWrite.WriteLine("allow font smoothing:i:1")
            oWrite.WriteLine("promptcredentialonce:i:1")
            oWrite.WriteLine("gatewayusagemethod:i:2")
            oWrite.WriteLine("gatewayprofileusagemethod:i:0")
            oWrite.WriteLine("gatewaycredentialssource:i:0")
            oWrite.WriteLine("full address:s:" & ZenviNixServer)
            oWrite.WriteLine("gatewayhostname:s:")
            oWrite.Close()
            oWrite = Nothing
            Shell("mstsc " & Chr(34) & RemoteRDPFile & Chr(34), AppWinStyle.MinimizedFocus)
        Catch ex As Exception
            MsgBox(ex.HResult & ": " & ex.Message & vbCrLf & vbCrLf & "Restart the application and then try again.", , "Unexpected Error")
        End Try
    End Sub
End Class
