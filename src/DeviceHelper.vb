Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' This enables or disables a device through SetupAPI, as Device Manager does.
''' </summary>
Public Class DeviceHelper

    ''' <summary>
    ''' DIGCF_PRESENT limits the device set to devices now in the system. DIF_PROPERTYCHANGE with
    ''' DICS_ENABLE or DICS_DISABLE and DICS_FLAG_GLOBAL asks the class installer to change the
    ''' device's state for all hardware profiles, as Device Manager does.
    ''' </summary>
    Const DIGCF_PRESENT As Integer = &H2
    Const DIF_PROPERTYCHANGE As Integer = &H12
    Const DICS_ENABLE As Integer = 1
    Const DICS_DISABLE As Integer = 2
    Const DICS_FLAG_GLOBAL As Integer = 1

    ''' <summary>
    ''' The layout must match SetupAPI's SP_DEVINFO_DATA. cbSize comes from Marshal.SizeOf, so it
    ''' follows the width of Reserved: 28 bytes in a 32-bit process, and 4+16+4 padded to 24 plus 8,
    ''' or 32, in a 64-bit one.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Structure SP_DEVINFO_DATA
        Public cbSize As Integer
        Public ClassGuid As Guid
        Public DevInst As Integer
        Public Reserved As IntPtr
    End Structure

    ''' <summary>
    ''' The first two fields stand in for the class install header, so the whole structure is five
    ''' Integers. Marshal.SizeOf gives 20, which is the size handed to SetupDiSetClassInstallParams.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Structure SP_PROPCHANGE_PARAMS
        Public cbSize As Integer
        Public InstallFunction As Integer
        Public StateChange As Integer
        Public Scope As Integer
        Public HwProfile As Integer
    End Structure

    <DllImport("setupapi.dll", EntryPoint:="SetupDiGetClassDevsW", SetLastError:=True)> _
    Shared Function SetupDiGetClassDevs(ByRef ClassGuid As Guid, ByVal Enumerator As IntPtr, ByVal hwndParent As IntPtr, ByVal Flags As Integer) As IntPtr
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)> _
    Shared Function SetupDiEnumDeviceInfo(ByVal DeviceInfoSet As IntPtr, ByVal MemberIndex As Integer, ByRef DeviceInfoData As SP_DEVINFO_DATA) As Boolean
    End Function

    ''' <summary>
    ''' CharSet.Unicode makes the StringBuilder a UTF-16 buffer, as the W entry point writes it.
    ''' VB's default Ansi marshalling would not match.
    ''' </summary>
    <DllImport("setupapi.dll", EntryPoint:="SetupDiGetDeviceInstanceIdW", CharSet:=CharSet.Unicode, SetLastError:=True)> _
    Shared Function SetupDiGetDeviceInstanceId(ByVal DeviceInfoSet As IntPtr, ByRef DeviceInfoData As SP_DEVINFO_DATA, ByVal DeviceInstanceId As StringBuilder, ByVal DeviceInstanceIdSize As Integer, ByRef RequiredSize As Integer) As Boolean
    End Function

    <DllImport("setupapi.dll", EntryPoint:="SetupDiSetClassInstallParamsW", SetLastError:=True)> _
    Shared Function SetupDiSetClassInstallParams(ByVal DeviceInfoSet As IntPtr, ByRef DeviceInfoData As SP_DEVINFO_DATA, ByRef ClassInstallParams As SP_PROPCHANGE_PARAMS, ByVal ClassInstallParamsSize As Integer) As Boolean
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)> _
    Shared Function SetupDiCallClassInstaller(ByVal InstallFunction As Integer, ByVal DeviceInfoSet As IntPtr, ByRef DeviceInfoData As SP_DEVINFO_DATA) As Boolean
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)> _
    Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Sets the present device of the setup class classGuid whose instance ID is deviceId to
    ''' enabled or disabled. Throws when the device is not there or SetupAPI fails.
    ''' </summary>
    Public Shared Sub SetDeviceEnabled(ByVal classGuid As Guid, ByVal deviceId As String, ByVal enable As Boolean)
        ' Failure comes back as INVALID_HANDLE_VALUE (-1), not as zero. The set holds only present
        ' devices of classGuid.
        Dim DeviceInfoSet As IntPtr = SetupDiGetClassDevs(classGuid, IntPtr.Zero, IntPtr.Zero, DIGCF_PRESENT)
        If DeviceInfoSet = New IntPtr(-1) Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
        ' The Try opens only after the handle check, so the Finally never destroys an invalid
        ' handle. Every later exit frees the set, including the Return after a change and both
        ' throws.
        Try
            Dim DeviceInfo As New SP_DEVINFO_DATA
            ' cbSize is set once before the loop, as SetupDiEnumDeviceInfo needs it on input. The
            ' same structure is then filled for index 0, 1, 2 and so on.
            DeviceInfo.cbSize = Marshal.SizeOf(DeviceInfo)
            Dim Index As Integer = 0
            ' The loop ends when the call returns False, which happens past the last device or on
            ' any failure. A missing device then reaches the ArgumentException below.
            While SetupDiEnumDeviceInfo(DeviceInfoSet, Index, DeviceInfo)
                ' A device whose ID cannot be read into 1024 characters is skipped, not reported.
                ' The literal 0 passed ByRef for RequiredSize means the size needed is thrown
                ' away.
                Dim InstanceId As New StringBuilder(1024)
                If SetupDiGetDeviceInstanceId(DeviceInfoSet, DeviceInfo, InstanceId, InstanceId.Capacity, 0) AndAlso InstanceId.ToString() = deviceId Then
                    Dim PropChange As New SP_PROPCHANGE_PARAMS
                    ' cbSize is the size of the class install header, the first two fields.
                    PropChange.cbSize = 8
                    PropChange.InstallFunction = DIF_PROPERTYCHANGE
                    PropChange.StateChange = If(enable, DICS_ENABLE, DICS_DISABLE)
                    PropChange.Scope = DICS_FLAG_GLOBAL
                    ' The parameters must be attached to the device before the class installer
                    ' runs DIF_PROPERTYCHANGE with them. OrElse skips the installer when attaching
                    ' fails, so the error thrown is that of whichever call failed.
                    If Not SetupDiSetClassInstallParams(DeviceInfoSet, DeviceInfo, PropChange, Marshal.SizeOf(PropChange)) OrElse
                        Not SetupDiCallClassInstaller(DIF_PROPERTYCHANGE, DeviceInfoSet, DeviceInfo) Then
                        Throw New Win32Exception(Marshal.GetLastWin32Error())
                    End If
                    Return
                End If
                Index += 1
            End While
            ' This runs only after the whole set was walked without a match, for example a
            ' Net-class adapter's ID looked up under another class GUID. "B" formats the GUID in
            ' braces.
            Throw New ArgumentException("No present device " & deviceId & " in class " & classGuid.ToString("B"))
        Finally
            SetupDiDestroyDeviceInfoList(DeviceInfoSet)
        End Try
    End Sub
End Class
