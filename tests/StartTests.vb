''' <summary>
''' These tests check what Form1 does as it opens on a described machine. Without a wireless
''' interface it shows a warning and stays hidden with its defaults. A saved AutoStart makes a later
''' Form1 start the hot spot. With an OS name of Windows 8, the start and stop buttons set the
''' status themselves.
''' </summary>
Public Class StartTests
    Inherits MachineTest

    <Fact>
    Public Sub StartHidesToTheTrayWithDefaultsAndWarnsWithoutWirelessInterface()
        Describe("NetConnectionID=Wireless Network Connection", "NetConnectionID=Local Area Connection 2")

        Assert.StartsWith("There seems to be no wireless interface installed on your PC", Start())
        Assert.False(Form.Visible)
        Assert.Equal("MySSID", Form.NetName.Text)
        Assert.Equal("", Form.NetPassword.Text)
        Assert.False(Form.AutoStartWifi.Checked)
        Assert.False(HotSpotStarted())
    End Sub

    <Fact>
    Public Sub AutoStartIsSavedAndStartsTheHotSpotOnTheNextStart()
        SetUpBefore()
        Start()
        Form.AutoStartWifi.Checked = True
        ' Checked is set first, then the mouse-up is raised as a real click would. The registry is
        ' read only after that.
        Raise(Form.AutoStartWifi, "OnMouseUp", LeftClick(1))
        Assert.Equal("True", Setting("AutoStart"))

        ' A new Form1 on the same machine folder and registry stands for a later run of the
        ' program.
        Form.Dispose()
        Start()
        Assert.True(Form.AutoStartWifi.Checked)
        Assert.True(HotSpotStarted())
        Assert.Equal("Wifi hot spot is running..", Form.WifiStateLabel.Text)
    End Sub

    <Fact>
    Public Sub OnWindows8NetshOutputIsNotReadButStartAndStopShowTheStatus()
        Describe("Windows 7 Professional", "Windows 8 Pro")
        StartShown()
        Assert.True(CBool(GetType(Form1).GetField("WindowsE", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)))
        ' This click comes before any set-up, so the netsh start fails.
        Form.Button3.PerformClick()
        Assert.False(HotSpotStarted())
        Assert.False(ShownRunning())

        SetUpBefore()
        Form.Button3.PerformClick()
        Assert.True(HotSpotStarted())
        Assert.Equal("Started", Form.StateOfWifi)
        Assert.Equal("Wifi hot spot is running..", Form.WifiStateLabel.Text)
        Assert.True(ShownRunning())
        Form.Button4.PerformClick()
        Assert.Equal("Stopped", Form.StateOfWifi)
        Assert.Equal("Wifi hot spot has stopped..", Form.WifiStateLabel.Text)
    End Sub
End Class
