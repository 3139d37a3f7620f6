Public Class ResetTests
    Inherits MachineTest

    Const NetClass As String = "{4d36e972-e325-11ce-bfc1-08002be10318}"
    Const WifiAdapter As String = "PCI\VEN_168C&DEV_002B&SUBSYS_30A117AA&REV_01\4&2A6CB27C&0&00E1"

    <Fact>
    Public Sub ResetDisablesThenEnablesTheWifiAdapterPassingEntitiesWithoutCaption()
        ' Blanking this caption makes it a null property, and the reset must step past it.
        Describe("Caption=USB Root Hub", "Caption=")
        StartShown()
        Form.Button5.PerformClick()
        Assert.Equal({"disable " & NetClass & " " & WifiAdapter, "enable " & NetClass & " " & WifiAdapter}, File.ReadAllLines(Path.Combine(Folder, "setupapi.log")))
    End Sub

    <Fact>
    Public Sub ResetWithoutAMatchingInterfaceSaysTheAdaptorIsNotFound()
        Describe("Name=lo", "Name=wlan9")
        StartShown()
        Assert.Equal("Wifi adaptor not found make sure it is installed and enabled and turned on.", MessageFrom(AddressOf Form.Button5.PerformClick))
        Assert.Equal("", State("setupapi.log"))
    End Sub

    <Fact>
    Public Sub SetDeviceEnabledThrowsForADeviceNotPresentInTheClass()
        Assert.Throws(Of ArgumentException)(Sub() DeviceHelper.SetDeviceEnabled(New Guid("{36fc9e60-c465-11cf-8056-444553540000}"), WifiAdapter, False))
        Assert.Equal("", State("setupapi.log"))
    End Sub
End Class
