<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ShowPassword = New System.Windows.Forms.CheckBox()
        Me.NetPassword = New System.Windows.Forms.TextBox()
        Me.NetName = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MinBut = New System.Windows.Forms.PictureBox()
        Me.ExitPic = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.StartStopMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StartWifi = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopWifi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowWifiSpotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitWifiSpotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AutoRecover = New System.Windows.Forms.CheckBox()
        Me.RunningPic = New System.Windows.Forms.PictureBox()
        Me.StoppedPic = New System.Windows.Forms.PictureBox()
        Me.WifiStateLabel = New System.Windows.Forms.Label()
        Me.AutoStartWifi = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MinBut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExitPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StartStopMenu.SuspendLayout()
        CType(Me.RunningPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StoppedPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.DimGray
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(227, 124)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 23)
        Me.Button5.TabIndex = 116
        Me.Button5.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Button5, "Reset Wifi device (all wifi connections will be disconnected during reset)")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SeaGreen
        Me.Label4.Location = New System.Drawing.Point(103, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 115
        Me.Label4.Text = "www.vendor.example"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.DimGray
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(80, 124)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 23)
        Me.Button4.TabIndex = 114
        Me.Button4.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button4, "Stop wifi hotspot")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Hot spot name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(6, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "Hot spot password"
        '
        'ShowPassword
        '
        Me.ShowPassword.AutoSize = True
        Me.ShowPassword.BackColor = System.Drawing.Color.Transparent
        Me.ShowPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowPassword.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.ShowPassword.Location = New System.Drawing.Point(186, 96)
        Me.ShowPassword.Name = "ShowPassword"
        Me.ShowPassword.Size = New System.Drawing.Size(101, 17)
        Me.ShowPassword.TabIndex = 113
        Me.ShowPassword.Text = "Show Password"
        Me.ShowPassword.UseVisualStyleBackColor = False
        '
        'NetPassword
        '
        Me.NetPassword.Location = New System.Drawing.Point(116, 64)
        Me.NetPassword.Name = "NetPassword"
        Me.NetPassword.Size = New System.Drawing.Size(171, 20)
        Me.NetPassword.TabIndex = 109
        Me.NetPassword.Text = "12345678"
        Me.NetPassword.UseSystemPasswordChar = True
        '
        'NetName
        '
        Me.NetName.Location = New System.Drawing.Point(116, 38)
        Me.NetName.Name = "NetName"
        Me.NetName.Size = New System.Drawing.Size(171, 20)
        Me.NetName.TabIndex = 108
        Me.NetName.Text = "xxx"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.DimGray
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(10, 124)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(59, 23)
        Me.Button3.TabIndex = 110
        Me.Button3.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.Button3, "Start Wifi hotspot")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.DimGray
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(148, 124)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 23)
        Me.Button2.TabIndex = 107
        Me.Button2.Text = "Check"
        Me.ToolTip1.SetToolTip(Me.Button2, "Check wifi status")
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DimGray
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(10, 93)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(59, 23)
        Me.Button1.TabIndex = 106
        Me.Button1.Text = "Set up"
        Me.ToolTip1.SetToolTip(Me.Button1, "Setup Wifi hotspot")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'MinBut
        '
        Me.MinBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinBut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinBut.Image = CType(resources.GetObject("MinBut.Image"), System.Drawing.Image)
        Me.MinBut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MinBut.Location = New System.Drawing.Point(242, 16)
        Me.MinBut.Name = "MinBut"
        Me.MinBut.Size = New System.Drawing.Size(11, 5)
        Me.MinBut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.MinBut.TabIndex = 121
        Me.MinBut.TabStop = False
        '
        'ExitPic
        '
        Me.ExitPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitPic.BackgroundImage = CType(resources.GetObject("ExitPic.BackgroundImage"), System.Drawing.Image)
        Me.ExitPic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ExitPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitPic.Image = CType(resources.GetObject("ExitPic.Image"), System.Drawing.Image)
        Me.ExitPic.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ExitPic.Location = New System.Drawing.Point(268, 12)
        Me.ExitPic.Name = "ExitPic"
        Me.ExitPic.Size = New System.Drawing.Size(11, 9)
        Me.ExitPic.TabIndex = 120
        Me.ExitPic.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 119
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(28, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 17)
        Me.Label3.TabIndex = 118
        Me.Label3.Text = "WifiSpot"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.StartStopMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "WifiSpot"
        Me.NotifyIcon1.Visible = True
        '
        'StartStopMenu
        '
        Me.StartStopMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartWifi, Me.StopWifi, Me.ShowWifiSpotToolStripMenuItem, Me.ExitWifiSpotToolStripMenuItem})
        Me.StartStopMenu.Name = "ContextMenuStrip1"
        Me.StartStopMenu.Size = New System.Drawing.Size(152, 92)
        '
        'StartWifi
        '
        Me.StartWifi.Image = CType(resources.GetObject("StartWifi.Image"), System.Drawing.Image)
        Me.StartWifi.Name = "StartWifi"
        Me.StartWifi.Size = New System.Drawing.Size(151, 22)
        Me.StartWifi.Text = "Start Wifi"
        '
        'StopWifi
        '
        Me.StopWifi.Image = CType(resources.GetObject("StopWifi.Image"), System.Drawing.Image)
        Me.StopWifi.Name = "StopWifi"
        Me.StopWifi.Size = New System.Drawing.Size(151, 22)
        Me.StopWifi.Text = "Stop Wifi"
        '
        'ShowWifiSpotToolStripMenuItem
        '
        Me.ShowWifiSpotToolStripMenuItem.Image = CType(resources.GetObject("ShowWifiSpotToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowWifiSpotToolStripMenuItem.Name = "ShowWifiSpotToolStripMenuItem"
        Me.ShowWifiSpotToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ShowWifiSpotToolStripMenuItem.Text = "Show WifiSpot"
        '
        'ExitWifiSpotToolStripMenuItem
        '
        Me.ExitWifiSpotToolStripMenuItem.Image = CType(resources.GetObject("ExitWifiSpotToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitWifiSpotToolStripMenuItem.Name = "ExitWifiSpotToolStripMenuItem"
        Me.ExitWifiSpotToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ExitWifiSpotToolStripMenuItem.Text = "Exit WifiSpot"
        '
        'AutoRecover
        '
        Me.AutoRecover.AutoSize = True
        Me.AutoRecover.BackColor = System.Drawing.Color.Transparent
        Me.AutoRecover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AutoRecover.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoRecover.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.AutoRecover.Location = New System.Drawing.Point(116, 153)
        Me.AutoRecover.Name = "AutoRecover"
        Me.AutoRecover.Size = New System.Drawing.Size(112, 17)
        Me.AutoRecover.TabIndex = 126
        Me.AutoRecover.Text = "Auto recover Wifi"
        Me.ToolTip1.SetToolTip(Me.AutoRecover, "Try to auto restart hotspot after network error.")
        Me.AutoRecover.UseVisualStyleBackColor = False
        '
        'RunningPic
        '
        Me.RunningPic.BackColor = System.Drawing.Color.Transparent
        Me.RunningPic.Image = CType(resources.GetObject("RunningPic.Image"), System.Drawing.Image)
        Me.RunningPic.Location = New System.Drawing.Point(6, 176)
        Me.RunningPic.Name = "RunningPic"
        Me.RunningPic.Size = New System.Drawing.Size(16, 16)
        Me.RunningPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.RunningPic.TabIndex = 122
        Me.RunningPic.TabStop = False
        '
        'StoppedPic
        '
        Me.StoppedPic.BackColor = System.Drawing.Color.Transparent
        Me.StoppedPic.Image = CType(resources.GetObject("StoppedPic.Image"), System.Drawing.Image)
        Me.StoppedPic.Location = New System.Drawing.Point(7, 176)
        Me.StoppedPic.Name = "StoppedPic"
        Me.StoppedPic.Size = New System.Drawing.Size(16, 16)
        Me.StoppedPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.StoppedPic.TabIndex = 123
        Me.StoppedPic.TabStop = False
        '
        'WifiStateLabel
        '
        Me.WifiStateLabel.AutoSize = True
        Me.WifiStateLabel.BackColor = System.Drawing.Color.Transparent
        Me.WifiStateLabel.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WifiStateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.WifiStateLabel.Location = New System.Drawing.Point(28, 177)
        Me.WifiStateLabel.Name = "WifiStateLabel"
        Me.WifiStateLabel.Size = New System.Drawing.Size(99, 13)
        Me.WifiStateLabel.TabIndex = 124
        Me.WifiStateLabel.Text = "Hot spot Stopped"
        '
        'AutoStartWifi
        '
        Me.AutoStartWifi.AutoSize = True
        Me.AutoStartWifi.BackColor = System.Drawing.Color.Transparent
        Me.AutoStartWifi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AutoStartWifi.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoStartWifi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.AutoStartWifi.Location = New System.Drawing.Point(10, 153)
        Me.AutoStartWifi.Name = "AutoStartWifi"
        Me.AutoStartWifi.Size = New System.Drawing.Size(98, 17)
        Me.AutoStartWifi.TabIndex = 125
        Me.AutoStartWifi.Text = "Auto start Wifi"
        Me.AutoStartWifi.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(294, 199)
        Me.Controls.Add(Me.AutoRecover)
        Me.Controls.Add(Me.MinBut)
        Me.Controls.Add(Me.AutoStartWifi)
        Me.Controls.Add(Me.ExitPic)
        Me.Controls.Add(Me.WifiStateLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StoppedPic)
        Me.Controls.Add(Me.RunningPic)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NetPassword)
        Me.Controls.Add(Me.ShowPassword)
        Me.Controls.Add(Me.NetName)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximumSize = New System.Drawing.Size(10000, 10000)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WifiSpot"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.MinBut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExitPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StartStopMenu.ResumeLayout(False)
        CType(Me.RunningPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StoppedPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ShowPassword As System.Windows.Forms.CheckBox
    Friend WithEvents NetPassword As System.Windows.Forms.TextBox
    Friend WithEvents NetName As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MinBut As System.Windows.Forms.PictureBox
    Friend WithEvents ExitPic As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents StartStopMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartWifi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopWifi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowWifiSpotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitWifiSpotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RunningPic As System.Windows.Forms.PictureBox
    Friend WithEvents StoppedPic As System.Windows.Forms.PictureBox
    Friend WithEvents WifiStateLabel As System.Windows.Forms.Label
    Friend WithEvents AutoStartWifi As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents AutoRecover As System.Windows.Forms.CheckBox

End Class
