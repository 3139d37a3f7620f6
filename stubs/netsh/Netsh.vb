' Stand-in for Windows' netsh.exe: answers the "wlan" commands that WifiSpot runs for the machine
' that machine.txt describes, read through the System.Management stand-in. It keeps the hosted
' network's settings in hostednetwork.txt and marks it running with hostednetwork.started, beside
' machine.txt in the folder that WIFISPOT_MACHINE names, else in this program's own folder. The
' adapter counts as disabled while the SetupAPI stand-in's setupapi.log last disabled it.
Module Netsh

    ReadOnly Folder As String = If(Environment.GetEnvironmentVariable("WIFISPOT_MACHINE"), AppDomain.CurrentDomain.BaseDirectory)
    ReadOnly SettingsFile As String = Path.Combine(Folder, "hostednetwork.txt")
    ReadOnly StartedFile As String = Path.Combine(Folder, "hostednetwork.started")

    Function Main(ByVal args() As String) As Integer
        Dim Service As List(Of ManagementObject) = New ManagementObjectSearcher("SELECT * FROM Win32_Service WHERE Name = 'wlansvc'").Get()
        If Service.Count = 0 OrElse CStr(Service(0)("State")) <> "Running" Then
            Console.WriteLine("The Wireless AutoConfig Service (wlansvc) is not running.")
            Return 1
        End If
        Dim Adapters As List(Of ManagementObject) = New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapter WHERE NetConnectionID = 'Wireless Network Connection'").Get()
        Dim Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If File.Exists(SettingsFile) Then
            For Each Line As String In File.ReadAllLines(SettingsFile)
                Settings(Line.Substring(0, Line.IndexOf("="c))) = Line.Substring(Line.IndexOf("="c) + 1)
            Next
        End If
        Dim Allowed As Boolean = Settings.ContainsKey("mode") AndAlso Settings("mode") = "allow"
        ' Availability here needs only the allowed mode and an enabled first adapter, while
        ' Windows' netsh also needs the wireless driver to support a hosted network, which this
        ' stub never checks.
        Dim Available As Boolean = Allowed AndAlso Adapters.Count > 0 AndAlso Enabled(CStr(Adapters(0)("PNPDeviceID")))

        Select Case String.Join(" ", args.Take(3)).ToLowerInvariant()
            Case "wlan show interfaces"
                If Adapters.Count = 0 Then
                    Console.WriteLine("There is no wireless interface on the system.")
                    Return 0
                End If
                Console.WriteLine("There is {0} interface on the system:", Adapters.Count)
                For Each Adapter As ManagementObject In Adapters
                    Console.WriteLine()
                    Console.WriteLine("    Name                   : {0}", Adapter("NetConnectionID"))
                    Console.WriteLine("    Description            : {0}", Adapter("Name"))
                    Console.WriteLine("    State                  : {0}", If(Enabled(CStr(Adapter("PNPDeviceID"))), "disconnected", "disabled"))
                Next
            Case "wlan show hostednetwork"
                Console.WriteLine("Hosted network settings")
                Console.WriteLine("-----------------------")
                Console.WriteLine("    Mode                   : {0}", If(Allowed, "Allowed", "Disallowed"))
                If Settings.ContainsKey("ssid") Then
                    Console.WriteLine("    SSID name              : ""{0}""", Settings("ssid"))
                End If
                Console.WriteLine()
                Console.WriteLine("Hosted network status")
                Console.WriteLine("---------------------")
                Console.WriteLine("    Status                 : {0}", If(Not Available, "Not available", If(File.Exists(StartedFile), "Started", "Not started")))
            Case "wlan set hostednetwork"
                ' Every name=value argument is stored as given, with no check of its value, unlike
                ' Windows' netsh, which rejects a key outside 8 to 63 characters.
                For Each Argument As String In args.Skip(3).Where(Function(Text) Text.Contains("="))
                    Settings(Argument.Substring(0, Argument.IndexOf("="c))) = Argument.Substring(Argument.IndexOf("="c) + 1)
                Next
                File.WriteAllLines(SettingsFile, Settings.Select(Function(Setting) Setting.Key & "=" & Setting.Value))
                Console.WriteLine("The hosted network mode has been set to {0}.", Settings("mode"))
                Console.WriteLine("The SSID of the hosted network has been successfully changed.")
                Console.WriteLine("The user key passphrase of the hosted network has been successfully changed.")
            Case "wlan start hostednetwork"
                If Not Available Then
                    Console.WriteLine("The hosted network couldn't be started.")
                    Console.WriteLine("The group or resource is not in the correct state to perform the requested operation.")
                    Return 1
                End If
                File.WriteAllText(StartedFile, "")
                Console.WriteLine("The hosted network started.")
            Case "wlan stop hostednetwork"
                File.Delete(StartedFile)
                Console.WriteLine("The hosted network stopped.")
            Case Else
                Console.WriteLine("The following command was not found: {0}.", String.Join(" ", args))
                Return 1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' True unless the last line of setupapi.log for this device disabled it.
    ''' </summary>
    Function Enabled(ByVal DeviceId As String) As Boolean
        Dim Log As String = Path.Combine(Folder, "setupapi.log")
        If Not File.Exists(Log) Then
            Return True
        End If
        Dim Last As String = File.ReadAllLines(Log).LastOrDefault(Function(Line) Line.EndsWith(" " & DeviceId))
        Return Last Is Nothing OrElse Not Last.StartsWith("disable")
    End Function
End Module
