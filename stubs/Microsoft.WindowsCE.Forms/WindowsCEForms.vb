' Stand-in for the Compact Framework's Microsoft.WindowsCE.Forms library (InputPanel, HardwareButton,
' HardwareKeys), which exists only on Windows CE devices. This machine has no soft keyboard and no
' hardware application buttons: the stand-in only keeps the values the callers set.

''' <summary>The device's soft input panel (SIP); here only its Enabled flag is kept.</summary>
Public Class InputPanel
    Inherits System.ComponentModel.Component

    Public Property Enabled As Boolean
End Class

''' <summary>The device's application keys, as the virtual-key codes they send (VK_APP1 = &amp;HC1).</summary>
Public Enum HardwareKeys
    None = 0
    ApplicationKey1 = &HC1
    ApplicationKey2 = &HC2
    ApplicationKey3 = &HC3
    ApplicationKey4 = &HC4
    ApplicationKey5 = &HC5
    ApplicationKey6 = &HC6
End Enum

''' <summary>Routes a hardware key to a control on the device; here it only records the pairing.</summary>
Public Class HardwareButton
    Inherits System.ComponentModel.Component

    Public Property AssociatedControl As Control
    Public Property HardwareKey As HardwareKeys
End Class
