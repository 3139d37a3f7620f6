' Runs a tray window that controls the Windows hosted network through netsh. One button sets the
' SSID and key, other buttons start, stop and query the network, and a timer polls both the
' adapter and the hosted network. Every netsh call shares the StateOfWifi field, and the status
' routines search that text for known phrases to switch the tray icon, label and picture. When
' WindowsE is set, output is not captured, so StateOfWifi keeps the "Started" or "Stopped" marker
' written by the start and stop routines. Settings live under HKLM Software\WifiSpot; the key is
' created by Button1 and read at load and on every status refresh.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Management
Imports System.Net.NetworkInformation
Imports Microsoft.Win32


Public Class Form1

    ''' <summary>
    ''' Holds the last captured netsh output or a "Started"/"Stopped" marker. Every status decision
    ''' reads this shared text, so a routine that does not refresh it acts on the previous value.
    ''' </summary>
    Public StateOfWifi As String
    ''' <summary>
    ''' Reused by Form1_MouseMove on each drag step to build the new form location.
    ''' </summary>
    Dim newPoint As New Point

    ''' <summary>
    ''' Cursor offset from the form's top-left corner, captured on mouse down so that dragging keeps
    ''' the grab point under the pointer.
    ''' </summary>
    Dim dragOffsetX As Integer
    Dim dragOffsetY As Integer
    ''' <summary>
    ''' Read once when the form is constructed; the top-right snap in Form1_MouseMove uses this
    ''' width.
    ''' </summary>
    Public ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
    Public screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' Filled by ReadNameAndPassword from the registry and then copied into the NetName and
    ''' NetPassword text boxes.
    ''' </summary>
    Dim WifiPassword As String
    Dim WifiName As String
    ''' <summary>
    ''' Loaded from the registry. AutoStart starts the hot spot during load, and AutoRecoverWifi
    ''' lets Timer1_Tick reset and restart a stopped network.
    ''' </summary>
    Dim AutoStart As Boolean
    Dim AutoRecoverWifi As Boolean
    ''' <summary>
    ''' True only when the OS name contains "8". It turns off output capture in every netsh call, so
    ''' decisions then rely on markers and exit codes instead of netsh text.
    ''' </summary>
    Dim WindowsE As Boolean
    ''' <summary>
    ''' Declared without a type, so it holds an Object. GetNetworkAdapterNames fills it and
    ''' DisplayTypeAndAddress compares it with interface descriptions.
    ''' </summary>
    Dim DeviceName
    ''' <summary>
    ''' Stops the hosted network, sets the "Stopped" marker and refreshes the UI through WifiState.
    ''' When output is not captured, that marker is the only text WifiState sees.
    ''' </summary>
    Public Sub StopWifiEvent()
        Dim StopHotSpot As New Process
        StopHotSpot.StartInfo.FileName = "cmd.exe"
        StopHotSpot.StartInfo.Arguments = "/C netsh wlan stop hostednetwork"
        If WindowsE Then
            StopHotSpot.StartInfo.RedirectStandardOutput = False
        Else
            StopHotSpot.StartInfo.RedirectStandardOutput = True
        End If

        StopHotSpot.StartInfo.UseShellExecute = False
        StopHotSpot.StartInfo.CreateNoWindow = True
        StopHotSpot.Start()
        ' The stop must finish before WifiState asks for the status.
        StopHotSpot.WaitForExit()
        ' Matches the "Stopped" phrase that only WifiState tests for.
        StateOfWifi = "Stopped"
        WifiState()
    End Sub

    ''' <summary>
    ''' Starts the hosted network and records the result in StateOfWifi before WifiState updates the
    ''' UI. With redirection it records the captured netsh text; otherwise it records the "Started"
    ''' marker on exit code 0.
    ''' </summary>
    Public Sub StartWifiEvent()
        Dim StartHotSpot As New Process
        StartHotSpot.StartInfo.FileName = "cmd.exe"
        StartHotSpot.StartInfo.Arguments = "/C netsh wlan start hostednetwork"
        StartHotSpot.StartInfo.UseShellExecute = False
        If WindowsE Then
            StartHotSpot.StartInfo.RedirectStandardOutput = False
        Else
            StartHotSpot.StartInfo.RedirectStandardOutput = True
        End If

        StartHotSpot.StartInfo.CreateNoWindow = True
        StartHotSpot.Start()
        If WindowsE = False Then
            ' ReadToEnd blocks until netsh closes its output, which also waits for the command to
            ' finish.
            StateOfWifi = StartHotSpot.StandardOutput.ReadToEnd
        End If
        ' When output is not read, netsh's exit code tells whether the hot spot started.
        If WindowsE Then
            StartHotSpot.WaitForExit()
            ' A nonzero exit code leaves StateOfWifi holding whatever it held before.
            If StartHotSpot.ExitCode = 0 Then StateOfWifi = "Started"
        End If

        WifiState()
    End Sub
    ''' <summary>
    ''' Called once from Form1_Load to warn when netsh reports no wireless interface or a stopped
    ''' WLAN service. With WindowsE set, nothing new is captured, so the test reads the existing
    ''' StateOfWifi.
    ''' </summary>
    Public Sub CheckForWifiDevice()
        Dim ShowWifiStatus As New Process
        ShowWifiStatus.StartInfo.FileName = "cmd.exe"
        ShowWifiStatus.StartInfo.Arguments = "/C netsh wlan show interfaces"
        If WindowsE Then
            ShowWifiStatus.StartInfo.RedirectStandardOutput = False
        Else
            ShowWifiStatus.StartInfo.RedirectStandardOutput = True
        End If

        ShowWifiStatus.StartInfo.UseShellExecute = False
        ShowWifiStatus.StartInfo.CreateNoWindow = True
        ShowWifiStatus.Start()
        If WindowsE = False Then
            StateOfWifi = ShowWifiStatus.StandardOutput.ReadToEnd
        End If
        ' InStr returns a 1-based position or 0, and Or of two positions is nonzero when either
        ' phrase appears. For example, 0 Or 5 = 5, which If treats as True.
        If InStr(StateOfWifi, "There is no wireless interface") Or InStr(StateOfWifi, "The Wireless AutoConfig Service (wlansvc) is not running.") Then
            MsgBox("There seems to be no wireless interface installed on your PC please make sure you have one installed properly and is enabled or you can not use this software.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Maps hosted-network status text to the stopped or running UI. Text that matches neither
    ''' branch leaves the icon, label and pictures unchanged.
    ''' </summary>
    Public Sub WifiState()
        Dim ShowWifiStatus As New Process
        ShowWifiStatus.StartInfo.FileName = "cmd.exe"
        ShowWifiStatus.StartInfo.Arguments = "/C netsh wlan show hostednetwork"
        If WindowsE Then
            ShowWifiStatus.StartInfo.RedirectStandardOutput = False
        Else
            ShowWifiStatus.StartInfo.RedirectStandardOutput = True
        End If

        ShowWifiStatus.StartInfo.UseShellExecute = False
        ShowWifiStatus.StartInfo.CreateNoWindow = True
        ShowWifiStatus.Start()
        If WindowsE = False Then
            StateOfWifi = ShowWifiStatus.StandardOutput.ReadToEnd
        End If

        ' Includes the "Stopped" marker written by StopWifiEvent. The copies of this test in
        ' Button2_Click and Timer1_Tick omit it.
        If InStr(StateOfWifi, "Not started") Or InStr(StateOfWifi, "network stopped") Or InStr(StateOfWifi, "Not available") Or InStr(StateOfWifi, "Stopped") Then
            NotifyIcon1.Icon = My.Resources.stopped
            NotifyIcon1.Text = "Wifi hot spot stopped.."
            WifiStateLabel.Text = "Wifi hot spot has stopped.."
            StoppedPic.BringToFront()

        ElseIf InStr(StateOfWifi, "Started") Or InStr(StateOfWifi, "network started") Then
            NotifyIcon1.Icon = My.Resources.running
            NotifyIcon1.Text = "Wifi hot spot running.."
            WifiStateLabel.Text = "Wifi hot spot is running.."
            RunningPic.BringToFront()

        End If
    End Sub


    ''' <summary>
    ''' Loads settings from HKLM Software\WifiSpot, with defaults "MySSID" and an empty password. A
    ''' missing AutoStart or AutoRecover value becomes False because CBool(Nothing) is False.
    ''' </summary>
    Public Sub ReadNameAndPassword()
        Try
            Dim Read As Microsoft.Win32.RegistryKey
            ' When the key is absent, OpenSubKey returns Nothing and the first GetValue call
            ' throws, which sends control to the Catch.
            Read = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
            WifiName = CStr(Read.GetValue("WifiName", "MySSID"))
            WifiPassword = CStr(Read.GetValue("WifiPassword", ""))
            AutoStart = CBool(Read.GetValue("AutoStart"))
            AutoRecoverWifi = CBool(Read.GetValue("AutoRecover"))
            Read.Close()
        Catch ex As Exception
            WifiName = "MySSID"
            WifiPassword = ""
            AutoStart = False

        End Try
    End Sub

    ''' <summary>
    ''' Brings the form back from the tray. It hides the form first, repositions it only when not
    ''' Normal, then shows and restores it.
    ''' </summary>
    Public Sub ShowWindow()
        Me.Visible = False
        If Me.WindowState <> FormWindowState.Normal Then
            ' This keeps the 294x199 form inside the working area's lower right. For example, with
            ' Right = 1920 the form's Left is 1620. X and Y are set together, since Mono keeps only
            ' the last one set while the form is minimized.
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - 300, Screen.PrimaryScreen.WorkingArea.Height - 202)
        End If
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        ' Turning TopMost on and then off lifts the window above others once without leaving it
        ' pinned on top.
        Me.TopMost = True
        Me.TopMost = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' The parameters shadow the fields of the same names, so the fields are not changed here; the
    ''' next ReadNameAndPassword loads the saved values. The key must already exist because it is
    ''' only opened.
    ''' </summary>
    Public Sub WriteNameAndPassword(ByVal WifiName As String, ByVal WifiPassword As String)
        Try
            Dim Write As Microsoft.Win32.RegistryKey
            Write = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
            Write.SetValue("WifiName", WifiName)
            Write.SetValue("WifiPassword", WifiPassword)
            Write.Close()
        Catch ex As Exception
            MsgBox("The hot spot name and password could not be saved: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the name and key, applies them with netsh set hostednetwork, makes sure the registry
    ''' key exists, then saves them.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Cursor = Cursors.WaitCursor
        Dim MakeWifi As New Process
        ' A 7-character password or a name made only of spaces stops here, although the message
        ' mentions only the password.
        If NetPassword.Text.Length < 8 Or Trim(NetName.Text) = "" Then
            'Length of wifipassword must be at least 8 char 
            MsgBox("You need to enter a password that has atleast 8 characters.", MsgBoxStyle.Exclamation)
            Cursor = Cursors.Default
            Return
        End If
        ' Quotation marks are refused because the name and key are wrapped in Chr(34) on the netsh
        ' command line, and an embedded quote would end the argument early.
        If NetName.Text.Contains(Chr(34)) Or NetPassword.Text.Contains(Chr(34)) Then
            MsgBox("The hot spot name and password can not contain quotation marks.", MsgBoxStyle.Exclamation)
            Cursor = Cursors.Default
            Return
        End If
        MakeWifi.StartInfo.FileName = "netsh.exe"
        ' For example, name My Net and key abcdefgh give: wlan set hostednetwork mode=allow
        ' ssid="My Net" key="abcdefgh" keyUsage=persistent.
        MakeWifi.StartInfo.Arguments = "wlan set hostednetwork mode=allow ssid=" & Chr(34) & NetName.Text & Chr(34) & " key=" & Chr(34) & NetPassword.Text & Chr(34) & " keyUsage=persistent"
        MakeWifi.StartInfo.RedirectStandardOutput = False
        MakeWifi.StartInfo.UseShellExecute = False
        MakeWifi.StartInfo.CreateNoWindow = True
        ' netsh is started without waiting, so the registry steps below can run while it is still
        ' applying the settings.
        MakeWifi.Start()


        Try
            Dim SoftKey As Microsoft.Win32.RegistryKey
            ' CreateSubKey opens the key if it already exists, so repeated clicks reuse it. It
            ' must run before WriteNameAndPassword, which only opens the key.
            SoftKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
            SoftKey.CreateSubKey("WifiSpot")
            SoftKey.Close()
        Catch ex As Exception
            Cursor = Cursors.Default
        End Try

        WriteNameAndPassword(NetName.Text, NetPassword.Text)
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Button3, Button4 and Button5 are also clicked from Timer1_Tick during auto recovery, so
    ''' their handlers must stay self-contained.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Cursor = Cursors.WaitCursor
        StartWifiEvent()
        Cursor = Cursors.Default
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Cursor = Cursors.WaitCursor
        StopWifiEvent()
        Cursor = Cursors.Default
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Cursor = Cursors.WaitCursor
        DisplayTypeAndAddress()
        Cursor = Cursors.Default
    End Sub

    Private Sub ExitPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitPic.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Queries WMI for adapters whose connection name is exactly 'Wireless Network Connection'.
    ''' With several matches the last Name is kept; with none, DeviceName keeps its previous value.
    ''' </summary>
    Private Sub GetNetworkAdapterNames()
        Try
            Dim searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapter WHERE NetConnectionID = 'Wireless Network Connection'")

            For Each wmi As ManagementObject In searcher.Get()
                DeviceName = wmi("Name")
            Next wmi
        Catch e As ManagementException
            MessageBox.Show("An error occurred while querying for WMI data: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the status like WifiState, without the "Stopped" marker test, then reloads the
    ''' stored name and password.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ShowWifiStatus As New Process
        Cursor = Cursors.WaitCursor


        ShowWifiStatus.StartInfo.FileName = "cmd.exe"
        ShowWifiStatus.StartInfo.Arguments = "/C netsh wlan show hostednetwork"
        If WindowsE Then
            ShowWifiStatus.StartInfo.RedirectStandardOutput = False
        Else
            ShowWifiStatus.StartInfo.RedirectStandardOutput = True
        End If

        ShowWifiStatus.StartInfo.UseShellExecute = False
        ShowWifiStatus.StartInfo.CreateNoWindow = True
        ShowWifiStatus.Start()
        If WindowsE = False Then
            StateOfWifi = ShowWifiStatus.StandardOutput.ReadToEnd
        End If

        If InStr(StateOfWifi, "Not started") Or InStr(StateOfWifi, "network stopped") Or InStr(StateOfWifi, "Not available") Then
            NotifyIcon1.Icon = My.Resources.stopped
            NotifyIcon1.Text = "Wifi hot spot Stopped.."
            WifiStateLabel.Text = "Wifi hot spot has stopped.."
            StoppedPic.BringToFront()

        ElseIf InStr(StateOfWifi, "Started") Or InStr(StateOfWifi, "network started") Then
            NotifyIcon1.Icon = My.Resources.running
            NotifyIcon1.Text = "Wifi hot spot running.."
            WifiStateLabel.Text = "Wifi hot spot is running.."
            RunningPic.BringToFront()

        End If


        ' Overwrites any unsaved edits in the name and password boxes with the registry values.
        ReadNameAndPassword()
        NetName.Text = WifiName
        NetPassword.Text = WifiPassword
        Cursor = Cursors.Default
    End Sub

    Private Sub MinBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinBut.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Every close path through Close, from the exit picture, the tray menu or the title area,
    ''' stops the hosted network here. Hiding the tray icon first removes it at once instead of
    ''' leaving it until the pointer passes over it.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        NotifyIcon1.Visible = False
        StopWifiEvent()
    End Sub

    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        dragOffsetX = MousePosition.X - Me.Location.X
        dragOffsetY = MousePosition.Y - Me.Location.Y

    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            newPoint = MousePosition
            newPoint.X = newPoint.X - dragOffsetX
            newPoint.Y = newPoint.Y - dragOffsetY
            Me.Location = newPoint

            ' Top-left snap: when both coordinates are under 8 px, the form moves to (0,0). For
            ' example, (5,3) becomes (0,0).
            If Me.Location.X < 8 And (Me.Location.Y) < 8 Then

                Me.Location = New Point(0, 0)
            End If

            ' The form snaps to the top-right corner when dropped within 8 px of it. With ScreenWidth
            ' 1920 and width 294, any X above 1618 with Y below 8 becomes (1626,0).
            If Me.Location.X > ((ScreenWidth - Me.Size.Width) - 8) And Me.Location.Y < 8 Then

                Me.Location = New Point((ScreenWidth - Me.Size.Width), 0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Minimizing hides the form so that only the tray icon remains; ShowWindow reverses this.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If (Me.WindowState = FormWindowState.Minimized) Then
            Me.Hide()
        End If
    End Sub

    Private Sub StartWifi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartWifi.Click
        StartWifiEvent()
    End Sub

    Private Sub StopWifi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopWifi.Click
        StopWifiEvent()
    End Sub

    Private Sub ShowWifiSpotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWifiSpotToolStripMenuItem.Click
        ShowWindow()
    End Sub

    Private Sub ExitWifiSpotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitWifiSpotToolStripMenuItem.Click

        Me.Close()
    End Sub

    Private Sub ShowPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPassword.CheckedChanged
        If ShowPassword.Checked = True Then
            NetPassword.UseSystemPasswordChar = False
        Else
            NetPassword.UseSystemPasswordChar = True
        End If
    End Sub

    ''' <summary>
    ''' Hides and docks the form, checks the OS name, loads settings, starts the hot spot if
    ''' requested, then checks for a wireless device.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        Me.Hide()
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - 300, Screen.PrimaryScreen.WorkingArea.Height - 202)
        ' This is a substring match on the OS name: any name containing "7" or "8" passes, and any
        ' name containing "8" sets WindowsE, even if it also contains "7".
        If My.Computer.Info.OSFullName.Contains("7") Or My.Computer.Info.OSFullName.Contains("8") Then

            If My.Computer.Info.OSFullName.Contains("8") Then
                WindowsE = True
            End If


        Else
            ' End stops the application at once without closing forms, so Form1_FormClosing and
            ' its StopWifiEvent call do not run.
            MsgBox("Sorry this only runs on Windows 7 or 8", MsgBoxStyle.Exclamation)
            End
        End If


        ReadNameAndPassword()
        NetName.Text = WifiName
        NetPassword.Text = WifiPassword
        If AutoStart Then
            ' Setting Checked in code does not raise AutoStartWifi_MouseUp, so the stored
            ' AutoStart value is not rewritten here.
            AutoStartWifi.Checked = True
            Cursor = Cursors.WaitCursor
            StartWifiEvent()
            Cursor = Cursors.Default
        End If

        If AutoRecoverWifi Then
            ' Setting Checked here raises AutoRecover_CheckedChanged, which writes
            ' AutoRecover=True back to the registry.
            AutoRecover.Checked = True
        End If
        CheckForWifiDevice()
        Me.Update()

    End Sub

    ''' <summary>
    ''' Finds the wireless adapter's class GUID and PnP device ID by matching the WMI adapter name
    ''' against interface descriptions and PnP captions. It then calls DeviceHelper.SetDeviceEnabled
    ''' first with False and then with True.
    ''' </summary>
    Sub DisplayTypeAndAddress()

        Dim Ns As NetworkInterface
        Dim Guid As String
        Dim DeviceId As String
        Dim networkInterfaces() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()

        If networkInterfaces Is Nothing OrElse networkInterfaces.Length < 1 Then
            MsgBox("  No network interfaces found.")
            Exit Sub
        End If
        ' Must run before the loop because it sets DeviceName, which is compared with each
        ' interface Description.
        GetNetworkAdapterNames()

        For Each Ns In networkInterfaces
            If Ns.Description = DeviceName Then

                Dim Search As New ManagementObjectSearcher(
                    "Select * From Win32_PNPEntity")


                ' All PnP entities are scanned for each matching interface. When several captions
                ' match, the values from the last match remain.
                For Each wmi As ManagementObject In Search.Get()
                    If CStr(wmi("Caption")) = Ns.Description Then

                        For Each item As PropertyData In wmi.Properties

                            If Not IsNothing(item.Name) Then

                                If item.Name = "ClassGuid" Then

                                    Guid = item.Value.ToString()
                                End If

                                If item.Name = "DeviceID" Then

                                    DeviceId = item.Value.ToString()
                                End If
                            End If

                        Next item

                    End If
                Next wmi
            End If
        Next

        ' Guid and DeviceId stay Nothing when no match is found. Trim(Nothing) returns an empty
        ' string, so that case shows this message.
        If Trim(DeviceId) = "" Or Trim(Guid) = "" Then
            MsgBox("Wifi adaptor not found make sure it is installed and enabled and turned on.", MsgBoxStyle.Exclamation)
            Return
        End If

        ' Each call has its own Try, so the True call still runs if the False call fails. A
        ' malformed GUID string throws in the constructor and also lands in the Catch.
        Try
            Dim myGuid As New System.Guid(Guid)
            DeviceHelper.SetDeviceEnabled(myGuid, DeviceId, False)
        Catch ex As Exception

        End Try

        Try
            Dim myGuid As New System.Guid(Guid)
            DeviceHelper.SetDeviceEnabled(myGuid, DeviceId, True)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handled on MouseUp rather than CheckedChanged, so only a mouse click on the box saves
    ''' AutoStart; the assignment in Form1_Load does not.
    ''' </summary>
    Private Sub AutoStartWifi_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AutoStartWifi.MouseUp
        If AutoStartWifi.Checked = True Then
            Try
                Dim Write As Microsoft.Win32.RegistryKey
                Write = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
                Write.SetValue("AutoStart", True)
                Write.Close()
            Catch ex As Exception

            End Try

        Else

            Try
                Dim Write As Microsoft.Win32.RegistryKey
                Write = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
                Write.SetValue("AutoStart", False)
                Write.Close()
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' On each tick, checks that a wireless interface exists and returns early if not. It then
    ''' checks the hosted network, runs recovery when the network is stopped and auto recovery is
    ''' on, and reloads the stored name and password.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim ShowWifiStatus As New Process
        ShowWifiStatus.StartInfo.FileName = "cmd.exe"
        ShowWifiStatus.StartInfo.Arguments = "/C netsh wlan show interfaces"
        If WindowsE Then
            ShowWifiStatus.StartInfo.RedirectStandardOutput = False
        Else
            ShowWifiStatus.StartInfo.RedirectStandardOutput = True
        End If

        ShowWifiStatus.StartInfo.UseShellExecute = False
        ShowWifiStatus.StartInfo.CreateNoWindow = True
        ShowWifiStatus.Start()
        If WindowsE = False Then
            StateOfWifi = ShowWifiStatus.StandardOutput.ReadToEnd
        End If
        If InStr(StateOfWifi, "There is no wireless interface") Or InStr(StateOfWifi, "The Wireless AutoConfig Service (wlansvc) is not running.") Then
            NotifyIcon1.Icon = My.Resources.stopped
            NotifyIcon1.Text = "No wireless interface found.."
            WifiStateLabel.Text = "No wireless interface found.."
            StoppedPic.BringToFront()
            ' The early return comes before the wait cursor is set, so the cursor needs no
            ' restoring on this path.
            Return
        End If

        Cursor = Cursors.WaitCursor


        ' The same Process object is reconfigured for a second netsh query.
        ShowWifiStatus.StartInfo.FileName = "cmd.exe"
        ShowWifiStatus.StartInfo.Arguments = "/C netsh wlan show hostednetwork"
        If WindowsE Then
            ShowWifiStatus.StartInfo.RedirectStandardOutput = False
        Else
            ShowWifiStatus.StartInfo.RedirectStandardOutput = True
        End If


        ShowWifiStatus.StartInfo.UseShellExecute = False
        ShowWifiStatus.StartInfo.CreateNoWindow = True
        ShowWifiStatus.Start()
        If WindowsE = False Then
            StateOfWifi = ShowWifiStatus.StandardOutput.ReadToEnd
        End If

        If InStr(StateOfWifi, "Not started") Or InStr(StateOfWifi, "network stopped") Or InStr(StateOfWifi, "Not available") Then
            NotifyIcon1.Icon = My.Resources.stopped
            NotifyIcon1.Text = "Wifi hot spot Stopped.."
            WifiStateLabel.Text = "Wifi hot spot has stopped.."
            StoppedPic.BringToFront()

            If AutoRecoverWifi Then
                ' Recovery order: reset the adapter (Button5), stop the hosted network (Button4),
                ' then start it (Button3). PerformClick runs each handler in turn, and each
                ' handler sets and restores the wait cursor itself.
                Button5.PerformClick()
                Button4.PerformClick()
                Button3.PerformClick()

            End If

        ElseIf InStr(StateOfWifi, "Started") Or InStr(StateOfWifi, "network started") Then
            NotifyIcon1.Icon = My.Resources.running
            NotifyIcon1.Text = "Wifi hot spot running.."
            WifiStateLabel.Text = "Wifi hot spot is running.."
            RunningPic.BringToFront()

        End If


        ' Besides refreshing the text boxes, this reloads AutoRecoverWifi, so a change made with
        ' the AutoRecover box takes effect from the next tick.
        ReadNameAndPassword()
        NetName.Text = WifiName
        NetPassword.Text = WifiPassword
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fires on any change, including the assignment in Form1_Load. It writes only the registry;
    ''' the AutoRecoverWifi field follows on the next ReadNameAndPassword.
    ''' </summary>
    Private Sub AutoRecover_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRecover.CheckedChanged
        Try
            If AutoRecover.Checked = True Then
                Dim Write As Microsoft.Win32.RegistryKey
                Write = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
                Write.SetValue("AutoRecover", True)
                Write.Close()
            Else
                Dim Write As Microsoft.Win32.RegistryKey
                Write = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WifiSpot", True)
                Write.SetValue("AutoRecover", False)
                Write.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A single click on ExitPic raises both MouseUp and Click, so Close is called from both
    ''' handlers.
    ''' </summary>
    Private Sub ExitPic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExitPic.MouseUp
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a left double-click restores the window; other buttons leave it hidden.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ShowWindow()
        End If
    End Sub
End Class
