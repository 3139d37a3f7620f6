Public Class HotSpotTests
    Inherits MachineTest

    Sub SetUp(ByVal Name As String, ByVal Password As String)
        Form.NetName.Text = Name
        Form.NetPassword.Text = Password
        Form.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub SetUpAllowsTheHotSpotAndWritesNameAndPassword()
        StartShown()
        SetUp("My Spot", "0123456789")
        ' The test polls for up to 5 s while pumping messages, so a hostednetwork.txt written
        ' after the click returns still passes. The key line is the one waited for; the other
        ' lines are checked once it is there.
        Assert.True(Eventually(Function() State("hostednetwork.txt").Contains("key=0123456789")))
        Assert.Contains("mode=allow", State("hostednetwork.txt"))
        Assert.Contains("ssid=My Spot", State("hostednetwork.txt"))
        Assert.Equal("My Spot", Setting("WifiName"))
        Assert.Equal("0123456789", Setting("WifiPassword"))
    End Sub

    <Fact>
    Public Sub SetUpRefusesShortPasswordBlankNameAndQuotationMarks()
        StartShown()
        ' A name of one space draws the same password-length message as a seven-character
        ' password. A quotation mark in either field draws the quotation message.
        For Each Entry As String() In {
            ({"My Spot", "1234567", "You need to enter a password that has atleast 8 characters."}),
            ({" ", "12345678", "You need to enter a password that has atleast 8 characters."}),
            ({"My ""Spot""", "12345678", "The hot spot name and password can not contain quotation marks."}),
            ({"My Spot", "1234""5678", "The hot spot name and password can not contain quotation marks."})}
            Assert.Equal(Entry(2), MessageFrom(Sub() SetUp(Entry(0), Entry(1))))
        Next
        ' The pause gives any late netsh write a chance to land before the test asserts that
        ' nothing was written.
        Threading.Thread.Sleep(1000)
        Assert.Equal("", State("hostednetwork.txt"))
        Assert.Null(Registry.LocalMachine.OpenSubKey("Software\WifiSpot"))
    End Sub

    <Fact>
    Public Sub StartAndStopFromTheButtonsAndTheTrayMenuShowTheStatus()
        StartShown()
        SetUp("My Spot", "0123456789")
        Eventually(Function() State("hostednetwork.txt") <> "")
        ' Each pair is a start action and its stop action: the form's buttons first, then the tray
        ' menu items. ShownRunning is true when RunningPic has the lower child index, meaning it
        ' is in front of StoppedPic.
        For Each Clicks As Action() In {
            New Action() {AddressOf Form.Button3.PerformClick, AddressOf Form.Button4.PerformClick},
            New Action() {AddressOf Form.StartWifi.PerformClick, AddressOf Form.StopWifi.PerformClick}}
            Clicks(0)()
            Assert.True(HotSpotStarted())
            Assert.Equal("Wifi hot spot is running..", Form.WifiStateLabel.Text)
            Assert.Equal("Wifi hot spot running..", Form.NotifyIcon1.Text)
            Assert.True(ShownRunning())
            Clicks(1)()
            Assert.Equal("Wifi hot spot has stopped..", Form.WifiStateLabel.Text)
            Assert.Equal("Wifi hot spot stopped..", Form.NotifyIcon1.Text)
            Assert.False(ShownRunning())
            Assert.False(HotSpotStarted())
        Next
    End Sub

    <Fact>
    Public Sub StartBeforeSetUpShowsTheHotSpotStopped()
        StartShown()
        Form.Button3.PerformClick()
        Assert.False(HotSpotStarted())
        Assert.Equal("Wifi hot spot has stopped..", Form.WifiStateLabel.Text)
        Assert.False(ShownRunning())
    End Sub

    <Fact>
    Public Sub PollAndCheckShowTheStatusAndReloadNameAndPassword()
        SetUpBefore()
        RunNetsh("wlan start hostednetwork")
        StartShown()
        ' The registry is changed after the form has loaded. The tick showing these values proves
        ' that the poll rereads them.
        WriteSetting("WifiName", "Other Spot")
        WriteSetting("WifiPassword", "password2")
        Raise(Form.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal("Wifi hot spot is running..", Form.WifiStateLabel.Text)
        Assert.True(ShownRunning())
        Assert.Equal("Other Spot", Form.NetName.Text)
        Assert.Equal("password2", Form.NetPassword.Text)

        RunNetsh("wlan stop hostednetwork")
        WriteSetting("WifiName", "Third Spot")
        Raise(Form.Button2, "OnClick", EventArgs.Empty)
        ' The check path's tray text has a capital "Stopped", unlike the "stopped.." shown after a
        ' stop click.
        Assert.Equal("Wifi hot spot Stopped..", Form.NotifyIcon1.Text)
        Assert.False(ShownRunning())
        Assert.Equal("Third Spot", Form.NetName.Text)
    End Sub

    <Fact>
    Public Sub PollWithoutWirelessInterfaceSaysSo()
        ' Renaming the connection leaves netsh's interface query with no adapter, so it reports
        ' that there is no wireless interface.
        Describe("NetConnectionID=Wireless Network Connection", "NetConnectionID=Local Area Connection 2")
        StartShown()
        Raise(Form.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal("No wireless interface found..", Form.WifiStateLabel.Text)
        Assert.Equal("No wireless interface found..", Form.NotifyIcon1.Text)
    End Sub

    <Fact>
    Public Sub AutoRecoverResetsStopsAndStartsAStoppedHotSpotFromTheNextTick()
        SetUpBefore()
        StartShown()
        Form.AutoRecover.Checked = True
        Assert.Equal("True", Setting("AutoRecover"))
        Dim Clicked As New List(Of String)
        For Each Button As Button In {Form.Button3, Form.Button4, Form.Button5}
            ' These handlers record each click of Reset, Stop and Start by button text, so the
            ' order the form clicks them in can be asserted.
            AddHandler Button.Click, Sub(Sender, e) Clicked.Add(CType(Sender, Button).Text)
        Next

        Raise(Form.Timer1, "OnTick", EventArgs.Empty)
        Assert.Empty(Clicked)
        ' The hot spot is set up but not started. The first tick clicks nothing, and the second
        ' recovers it without a message box.
        Assert.Null(MessageFrom(Sub() Raise(Form.Timer1, "OnTick", EventArgs.Empty)))
        Assert.Equal({"Reset", "Stop", "Start"}, Clicked)
        ' The two lines are the reset's disable and enable entries for the adapter.
        Assert.Equal(2, State("setupapi.log").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        Assert.True(HotSpotStarted())
        Assert.Equal("Wifi hot spot is running..", Form.WifiStateLabel.Text)
    End Sub
End Class
