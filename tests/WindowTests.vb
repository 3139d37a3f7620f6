''' <summary>
''' These tests check Form1's window on its own. They cover where it reappears from the tray, how a
''' drag moves it and snaps it to the top corners, and the password mask. They also check that both
''' exits hide the tray icon and stop a running hot spot. Disposing and creating a new Form1 stands
''' for a new run.
''' </summary>
Public Class WindowTests
    Inherits MachineTest

    ''' <summary>
    ''' The window is expected here each time it comes back: 300 px left of the working area's right
    ''' edge and 202 px above its height.
    ''' </summary>
    ReadOnly LowerRight As New Point(Screen.PrimaryScreen.WorkingArea.Right - 300, Screen.PrimaryScreen.WorkingArea.Height - 202)

    <Fact>
    Public Sub MinimizeHidesToTheTrayAndTrayDoubleClickOrShowWifiSpotBringsItBackAtTheLowerRight()
        Start()
        Raise(Form.NotifyIcon1, "OnMouseDoubleClick", LeftClick(2))
        Assert.True(Form.Visible)
        Assert.Equal(LowerRight, Form.Location)
        Raise(Form.MinBut, "OnClick", EventArgs.Empty)
        Assert.True(Eventually(Function() Not Form.Visible))

        Form.Dispose()
        Start()
        Form.ShowWifiSpotToolStripMenuItem.PerformClick()
        Assert.True(Form.Visible)
        Assert.Equal(LowerRight, Form.Location)
    End Sub

    <Fact>
    Public Sub DraggingMovesTheWindowAndSnapsToTheTopCorners()
        StartShown()
        Dim Width As Integer = Form.ScreenWidth - Form.Width
        ' The mouse goes down 20, 10 px inside the window. Each move keeps that offset, so a drop
        ' point is where the window's corner should land.
        Cursor.Position = New Point(LowerRight.X + 20, LowerRight.Y + 10)
        Raise(Form, "OnMouseDown", LeftClick(1))
        ' Width is the rightmost x that keeps the window on screen. Drops 2 or 3 px from the top
        ' snap: near the left edge to (0, 0), and near or past the right edge to (Width, 0). A
        ' drop 20 px down stays where it is.
        For Each Drop As Point() In {
            ({New Point(400, 300), New Point(400, 300)}),
            ({New Point(5, 3), New Point(0, 0)}),
            ({New Point(Width - 5, 3), New Point(Width, 0)}),
            ({New Point(Width + 30, 2), New Point(Width, 0)}),
            ({New Point(Width - 5, 20), New Point(Width - 5, 20)})}
            Cursor.Position = New Point(Drop(0).X + 20, Drop(0).Y + 10)
            Raise(Form, "OnMouseMove", LeftClick(0))
            Assert.Equal(Drop(1), Form.Location)
        Next
    End Sub

    <Fact>
    Public Sub ShowPasswordShowsAndHidesThePassword()
        Start()
        Form.ShowPassword.Checked = True
        Assert.False(Form.NetPassword.UseSystemPasswordChar)
        Form.ShowPassword.Checked = False
        Assert.True(Form.NetPassword.UseSystemPasswordChar)
    End Sub

    <Fact>
    Public Sub ExitHidesTheTrayIconStopsTheHotSpotAndEnds()
        SetUpBefore()
        ' The hot spot runs before the form opens, so stopping it is left to the exit.
        RunNetsh("wlan start hostednetwork")
        Start()
        Raise(Form.ExitPic, "OnClick", EventArgs.Empty)
        Assert.True(Form.IsDisposed)
        Assert.False(Form.NotifyIcon1.Visible)
        Assert.False(HotSpotStarted())

        ' The first exit stopped the hot spot, so it is started again before the tray menu's exit
        ' is tried.
        RunNetsh("wlan start hostednetwork")
        Start()
        Form.ExitWifiSpotToolStripMenuItem.PerformClick()
        Assert.True(Form.IsDisposed)
        Assert.False(HotSpotStarted())
    End Sub
End Class
