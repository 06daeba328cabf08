''' <summary>
''' A bottom-docked toolbar that builds its buttons from a bit mask and reports clicks as
''' USERCLICKENUM values. Init must be called first. It loads six icons, at 32 or 16 pixels, into an
''' image list whose order matches the USERCLICKENUM values. It then adds one button for each set
''' flag, giving that button the matching value as its ImageIndex. The click handler turns the
''' clicked button's ImageIndex straight back into the UserClick event, so the image order and the
''' enum values must stay in step, and WelnorelEnable shows or hides every button at once.
''' </summary>
Public Class cILToolbar
	Inherits ToolBar

	Enum USERCLICKENUM
		INFO = 0
		WATCH = 1
		QUIT = 2
		SIGNIN = 3
		OPTIONS = 4
		NEWGAME = 5
	End Enum

	''' <summary>
	''' Bit values tested with And in Init; ALL = 255 has every bit set, so it selects all six
	''' buttons.
	''' </summary>
	Enum BUTTONFLAGS
		INFO = 1	' ImageIndex = 0
		WATCH = 2	' ImageIndex = 1
		QUIT = 4
		SIGNIN = 8	' ImageIndex = 3
		OPTIONS = 16	' ImageIndex = 4
		NEWGAME = 32	' ImageIndex = 5
		ALL = 255
	End Enum

	Public Event UserClick(ByVal UserClick As USERCLICKENUM)
	Dim m_ImageList As ImageList
	Sub Init(ByVal b32 As Boolean, Optional ByVal iFlags As Integer = BUTTONFLAGS.ALL)
		m_ImageList = New ImageList
		' Below the form, as in the device's menu bar.
		Me.Dock = DockStyle.Bottom
		' Images are added in USERCLICKENUM order, INFO at position 0 through NEWGAME at 5,
		' because each button's ImageIndex is later read back as its enum value.
		If b32 Then
			m_ImageList.ImageSize = New Size(32, 32)
			m_ImageList.Images.Add(My.Resources.W95MBX04)
			m_ImageList.Images.Add(My.Resources.WATCH02)
			m_ImageList.Images.Add(My.Resources.W95MBX01)
			m_ImageList.Images.Add(My.Resources.MISC28)
			m_ImageList.Images.Add(My.Resources.otheroptions)
			m_ImageList.Images.Add(My.Resources.newfolder)
		Else
			m_ImageList.ImageSize = New Size(16, 16)
			m_ImageList.Images.Add(My.Resources.W95MBX04_16)
			m_ImageList.Images.Add(My.Resources.WATCH02_16)
			m_ImageList.Images.Add(My.Resources.W95MBX01_16)
			m_ImageList.Images.Add(My.Resources.MISC28_16)
			m_ImageList.Images.Add(My.Resources.otheroptions_16)
			m_ImageList.Images.Add(My.Resources.newfolder_16)
		End If
		Me.ImageList = m_ImageList

		Dim ToolBarBtn As ToolBarButton = Nothing

		' Buttons appear in the order NEWGAME, OPTIONS, INFO, WATCH, SIGNIN, QUIT, not in enum
		' order; for example iFlags = 5 (INFO + QUIT) yields INFO, separator, QUIT, separator.
		If (iFlags And BUTTONFLAGS.NEWGAME) = BUTTONFLAGS.NEWGAME Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.NEWGAME
			Me.Buttons.Add(ToolBarBtn)
		End If

		' ToolBarBtn is non-Nothing only when the button just above was added, so a separator
		' follows each added button, the last one included; resetting it to Nothing stops the next
		' check from adding a second separator.
		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If

		If (iFlags And BUTTONFLAGS.OPTIONS) = BUTTONFLAGS.OPTIONS Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.OPTIONS
			Me.Buttons.Add(ToolBarBtn)
		End If

		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If

		If (iFlags And BUTTONFLAGS.INFO) = BUTTONFLAGS.INFO Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.INFO
			Me.Buttons.Add(ToolBarBtn)
		End If

		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If

		If (iFlags And BUTTONFLAGS.WATCH) = BUTTONFLAGS.WATCH Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.WATCH
			Me.Buttons.Add(ToolBarBtn)
		End If

		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If

		If (iFlags And BUTTONFLAGS.SIGNIN) = BUTTONFLAGS.SIGNIN Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.SIGNIN
			Me.Buttons.Add(ToolBarBtn)
		End If

		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If

		If (iFlags And BUTTONFLAGS.QUIT) = BUTTONFLAGS.QUIT Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.ImageIndex = USERCLICKENUM.QUIT
			Me.Buttons.Add(ToolBarBtn)
		End If

		If Not ToolBarBtn Is Nothing Then
			ToolBarBtn = New ToolBarButton
			ToolBarBtn.Style = ToolBarButtonStyle.Separator
			Me.Buttons.Add(ToolBarBtn)
			ToolBarBtn = Nothing
		End If
	End Sub

	Private Sub cILToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles Me.ButtonClick
		' ImageIndex doubles as the USERCLICKENUM value, so the NEWGAME button (index 5) raises
		' UserClick(NEWGAME).
		RaiseEvent UserClick(e.Button.ImageIndex)
	End Sub
	Public Sub WelnorelEnable(ByVal value As Boolean)
		Dim i As Integer
		' Separators are in Buttons too, so they are hidden and shown along with the real buttons.
		For i = 0 To Buttons.Count - 1
			Buttons(i).Visible = value
		Next

	End Sub
End Class
