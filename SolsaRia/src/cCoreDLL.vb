' Calls device routines in coredll to reset the idle timer, set the backlight's power state, read
' the battery charge and inject keystrokes. The three backlight setters all address the same
' device name and differ only in the state they pass. They swallow any exception, so a failed
' power change goes unnoticed by the caller. GetBatteryPercent fills a status object and reads a
' single byte from it.
Imports System.Runtime.InteropServices

Public Class cCoreDLL

    <DllImport("coredll", EntryPoint:="SystemIdleTimerReset")> _
    Public Shared Sub SystemIdleTimerReset()
    End Sub

    <DllImport("coredll", EntryPoint:="DevicePowerNotify")> _
    Private Shared Function DevicePowerNotify(ByVal pvDevice As String, ByVal deviceState As PowerState, ByVal DeviceFlags As Int32) As Int32
    End Function

    <DllImport("coredll", EntryPoint:="GetSystemPowerStatusEx")> _
    Private Shared Function GetSystemPowerStatusEx(ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX, ByVal fUpdate As Boolean) As Integer
    End Function


    ''' <summary>
    ''' Fields follow the native layout: groups of four bytes around the Int32 lifetimes, keeping
    ''' them on 4-byte boundaries; only BatteryLifePercent is read here.
    ''' </summary>
    Public Class SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Int32
        Public BatteryFullLifeTime As Int32
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Int32
        Public BackupBatteryFullLifeTime As Int32
    End Class 'SYSTEM_POWER_STATUS_EX

    ''' <summary>
    ''' After the -1 start, D0 through D4 take the values 0 to 4, and PwrDeviceMaximum is 5.
    ''' </summary>
    Private Enum PowerState
        PwrDeviceUnspecified = -1
        D0 'Full On: full power, full functionality
        D1 'Low Power On: fully functional at low power/performance
        D2 'Standby: partially powered with automatic wake
        D3 'Sleep: partially powered with device initiated wake
        D4 'Off: unpowered
        PwrDeviceMaximum
    End Enum 'PowerState

    Public Shared Sub SetPower_BacklightOff()
        Try
            ' "BKL1:" is the backlight device addressed by all three setters; D3 is the sleep
            ' state from the enum.
            DevicePowerNotify("BKL1:", PowerState.D3, 1)
        Catch ex As Exception
        End Try
    End Sub 'SetPower_BacklightOff

    Public Shared Sub SetPower_BacklightNormal()
        Try
            ' PwrDeviceUnspecified (-1) is what is sent to return the backlight to normal.
            DevicePowerNotify("BKL1:", PowerState.PwrDeviceUnspecified, 1)
        Catch ex As Exception
        End Try
    End Sub 'SetPower_BacklightNormal

    Public Shared Sub SetPower_Off()
        Try
            ' This also targets "BKL1:", so D4 turns off the backlight device, not the whole
            ' system.
            DevicePowerNotify("BKL1:", PowerState.D4, 1)
        Catch ex As Exception
        End Try
    End Sub 'SetPower_Off

    Public Shared Function GetBatteryPercent() As Integer
        Dim PowerStatus As New SYSTEM_POWER_STATUS_EX
        ' The return value is ignored; if the call fails, the percent field keeps its default of 0
        ' and that is returned.
        GetSystemPowerStatusEx(PowerStatus, True)
        Return PowerStatus.BatteryLifePercent
    End Function 'GetBatteryPercent

    Public Const KEYEVENTF_UP As Integer = &H2
    Public Const KEYEVENTF_EXTENDKEY As Integer = &H1
    Public Const KEYEVENTF_SILENT As Integer = &H4

    <DllImport("coredll.dll")> _
    Public Shared Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    End Sub

    Public Sub PressKey(ByVal key As System.Windows.Forms.Keys)
        ' CByte throws for Keys values above 255, such as a key combined with Keys.Shift, and this
        ' line is outside the Try, so that exception reaches the caller.
        Dim vk As Byte = CByte(key)
        Try
            ' A key-down followed by a key-up with KEYEVENTF_UP, so one call types one key.
            keybd_event(vk, 0, 0, 0)
            keybd_event(vk, 0, KEYEVENTF_UP, 0)
        Catch ex As Exception
        End Try
    End Sub
End Class
