' Shared helpers link the device to the application: two subs start the control panel with fixed
' applet arguments, AddHardwareButton binds a numbered application key to a form, and Handle_KeyUp
' turns KeyUp codes into button numbers.
Imports System
Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms

Public Class cHardware

  Public Shared Sub ControlPanel_ScreenLight()
    System.Diagnostics.Process.Start("\windows\ctlpnl.exe", "cplMain.cpl,6,1")
  End Sub
  Public Shared Sub ControlPanel_Today()
    System.Diagnostics.Process.Start("\windows\ctlpnl.exe", "cplMain.cpl,13,1")
  End Sub

  ''' <summary>
  ''' Numbers 1 to 6 pick ApplicationKey1 to 6, and any other number leaves the key unset. If setup
  ''' throws, the message is shown and Nothing is returned, so callers must check the result.
  ''' </summary>
  Public Shared Function AddHardwareButton(ByVal frm As Form, ByVal iBtn As Integer) As HardwareButton
    Dim HBtn As HardwareButton = New HardwareButton

    Try
      HBtn.AssociatedControl = frm

      Select Case iBtn
        Case 1
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey1
        Case 2
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey2
        Case 3
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey3
        Case 4
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey4
        Case 5
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey5
        Case 6
          HBtn.HardwareKey = Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey6
      End Select


    Catch ex As Exception
      HBtn.Dispose()
      HBtn = Nothing
      MsgBox(ex.Message)
    End Try
    Return HBtn
  End Function


  ''' <summary>
  ''' Returns 1 to 5 for the five combined key codes listed and 0 for any other key.
  ''' </summary>
  Public Shared Function Handle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Integer
    Dim iKey As Integer = 0
    Select Case e.KeyCode
      Case Keys.A Or Keys.F17
        iKey = 1
      Case Keys.B Or Keys.F17
        iKey = 2
      Case Keys.C Or Keys.F17
        iKey = 3
      Case Keys.D Or Keys.F17
        iKey = 4
      Case Keys.E Or Keys.F17
        iKey = 5
    End Select
    Return iKey
  End Function

End Class
