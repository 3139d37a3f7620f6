<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs WifiSpot's Form1 on a machine of its own: a folder (WIFISPOT_MACHINE) holding
''' the stand-ins' machine description and state, with the stand-ins run from the test's output
''' folder, as the program's own folder, and the registry in a folder of the test run's own.
''' </summary>
Public MustInherit Class MachineTest
    Implements IDisposable

    Shared ReadOnly OutputFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "WifiSpot.Tests." & Path.GetRandomFileName())
    Protected Form As Form1

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "WifiSpot.Tests.Registry." & Process.GetCurrentProcess().Id))
        Environment.SetEnvironmentVariable("PATH", OutputFolder & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("WIFISPOT_MACHINE", Folder)
        Registry.LocalMachine.DeleteSubKeyTree("Software\WifiSpot", False)
        Describe()
    End Sub

    ''' <summary>
    ''' Describes the shipped machine, with one text of its description replaced if Text is given.
    ''' </summary>
    Protected Sub Describe(Optional ByVal Text As String = Nothing, Optional ByVal Replacement As String = Nothing)
        Dim Shipped As String = File.ReadAllText(Path.Combine(OutputFolder, "machine.txt"))
        File.WriteAllText(Path.Combine(Folder, "machine.txt"), If(Text Is Nothing, Shipped, Shipped.Replace(Text, Replacement)))
    End Sub

    ''' <summary>
    ''' Opens Form1 as the program does, returning the text of the message box it shows, if any.
    ''' </summary>
    Protected Function Start() As String
        Form = New Form1
        Return MessageFrom(AddressOf Form.Show)
    End Function

    ''' <summary>
    ''' Opens Form1 and brings its window back from the tray with Show WifiSpot, as a user does
    ''' before using its buttons.
    ''' </summary>
    Protected Sub StartShown()
        Start()
        Form.ShowWifiSpotToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs Action, closing the message box that it opens; returns that box's text, or Nothing.
    ''' </summary>
    Protected Shared Function MessageFrom(ByVal Action As Action) As String
        Dim Text As String = Nothing
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms
                                        If Box.GetType().Name = "MessageBoxForm" Then
                                            Text = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                            Closer.Stop()
                                            Box.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Action()
        Closer.Dispose()
        Return Text
    End Function

    ''' <summary>
    ''' Raises an event of a control, timer or tray icon as the user or the system does, through its
    ''' On... method.
    ''' </summary>
    Protected Shared Sub Raise(ByVal Target As Object, ByVal OnEvent As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(OnEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' Lets the form handle what the window manager answers, until Condition holds or 5 s pass.
    ''' </summary>
    Protected Shared Function Eventually(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Waited As Stopwatch = Stopwatch.StartNew()
        While Not Condition() AndAlso Waited.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return Condition()
    End Function

    Protected Shared Function LeftClick(ByVal Clicks As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, Clicks, 0, 0, 0)
    End Function

    ''' <summary>
    ''' A value under HKLM\Software\WifiSpot, or Nothing.
    ''' </summary>
    Protected Shared Function Setting(ByVal Name As String) As Object
        Dim Key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\WifiSpot")
        Return If(Key Is Nothing, Nothing, Key.GetValue(Name))
    End Function

    Protected Shared Sub WriteSetting(ByVal Name As String, ByVal Value As Object)
        Registry.LocalMachine.CreateSubKey("Software\WifiSpot").SetValue(Name, Value)
    End Sub

    ''' <summary>
    ''' A file the stand-ins keep in this test's machine folder; "" when there is none.
    ''' </summary>
    Protected Function State(ByVal Name As String) As String
        Dim StateFile As String = Path.Combine(Folder, Name)
        Return If(File.Exists(StateFile), File.ReadAllText(StateFile), "")
    End Function

    Protected Function HotSpotStarted() As Boolean
        Return File.Exists(Path.Combine(Folder, "hostednetwork.started"))
    End Function

    ''' <summary>
    ''' Runs the netsh stand-in on this test's machine, as an earlier use of the program did.
    ''' </summary>
    Protected Shared Sub RunNetsh(ByVal Arguments As String)
        Using Netsh As Process = Process.Start(New ProcessStartInfo("netsh.exe", Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Netsh.StandardOutput.ReadToEnd()
            Netsh.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Sets the hot spot up as an earlier Set up did: through the netsh stand-in, and its name in the
    ''' registry.
    ''' </summary>
    Protected Shared Sub SetUpBefore()
        RunNetsh("wlan set hostednetwork mode=allow ssid=Spot key=password1")
        WriteSetting("WifiName", "Spot")
    End Sub

    Protected Function ShownRunning() As Boolean
        Return Form.Controls.GetChildIndex(Form.RunningPic) < Form.Controls.GetChildIndex(Form.StoppedPic)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then
            Form.Dispose()
        End If
        Directory.Delete(Folder, True)
    End Sub
End Class
