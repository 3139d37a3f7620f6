' Stand-in, compiled into WifiSpot only off Windows, for My.Computer.Info.OSFullName, which Mono
' answers with the platform ("Unix"): like .NET Framework on Windows, it answers with the Name of
' WMI's Win32_OperatingSystem up to its first "|", here read through the System.Management stand-in.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property Info As New WindowsComputerInfo
    End Class

    Friend Class WindowsComputerInfo
        Inherits Global.Microsoft.VisualBasic.Devices.ComputerInfo

        Public Shadows ReadOnly Property OSFullName As String
            Get
                For Each OS As Global.System.Management.ManagementObject In New Global.System.Management.ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem").Get()
                    Return CStr(OS("Name")).Split("|"c)(0)
                Next
                Return MyBase.OSFullName
            End Get
        End Property
    End Class
End Namespace
