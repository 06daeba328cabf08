' Shows the game options in a SolsaRia options panel and writes them back to g_UserOptions when
' the form closes. RefreshOptionsDisplay clears the panel and adds one row per option from the
' current settings. On close, each value is read back by the same caption text used in Add, so a
' caption changed in one place must change in the other. The defaults button resets the settings
' and redraws the panel, but nothing is saved until the form closes.
Imports SolsaRia
Public Class fUserOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private WithEvents m_CILToolbar As cILToolbar
    Private WithEvents m_cTCPMessaging As SolsaRia.cTCPMessaging = Nothing


    Private Sub fUserOptions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Deck is kept as an integer, 1 for card graphics and 0 otherwise, but it is shown as a
        ' true/false option.
        If CUserOptionsUserInterface.GetValueBool("Card Graphics") Then
            g_UserOptions.Deck = 1
        Else
            g_UserOptions.Deck = 0
        End If

        g_UserOptions.sSpeed = CUserOptionsUserInterface.GetValueString("AI Speed")
        g_UserOptions.bHardwareButtons = CUserOptionsUserInterface.GetValueBool("Use Hardware Buttons")
        g_UserOptions.FoldSpeed = CUserOptionsUserInterface.GetValueBool("Quick When Fold")
        ' CInt of True gives -1 in Visual Basic, so QuickStart is stored as -1 or 0.
        g_UserOptions.QuickStart = CInt(CUserOptionsUserInterface.GetValueBool("Quick Start"))
        g_UserOptions.ShowHints = CUserOptionsUserInterface.GetValueBool("Show Hints")
        g_UserOptions.ShowSplash = CUserOptionsUserInterface.GetValueBool("Show Splash Screen")

        g_UserOptions.Save()
        ' Passes the same wider-than-330 test that sets IsVGA on the panel.
        g_RefreshOptions(Me.Width > 330)
    End Sub

    Private Sub RefreshOptionsDisplay()

        Dim uo As cUserOptions = g_UserOptions
        With Me.CUserOptionsUserInterface
            .IsVGA = (Me.Width > 330)
            .Text = "User Interface"
            ' Clearing first lets this be called again from the defaults button without adding
            ' duplicate rows.
            .Clear()
            If uo.Deck = 1 Then
                .Add("Card Graphics", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, True, True)
            Else
                .Add("Card Graphics", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, False, True)
            End If
            ' The last argument is the pipe-separated list of choices for the text option.
            .Add("AI Speed", SolsaRia.cUserOptionsPanel.OptionType.TEXTENUM, uo.sSpeed, "Slow|Medium|Fast|Zippy")
            .Add("Quick When Fold", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, uo.FoldSpeed, True)
            .Add("Use Hardware Buttons", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, uo.bHardwareButtons, True)
            .Add("Quick Start", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, uo.QuickStart, False)
            .Add("Show Hints", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, uo.ShowHints, False)
            .Add("Show Splash Screen", SolsaRia.cUserOptionsPanel.OptionType.TRUEFALSE, uo.ShowSplash, False)
        End With

    End Sub

    ''' <summary>
    ''' Set to True only while Load fills the panel.
    ''' </summary>
    Dim m_bLoading As Boolean = False
    Private Sub fUserOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_bLoading = True
        Me.Text = "Options"

        RefreshOptionsDisplay()

        m_bLoading = False

    End Sub


    Private Sub btnOptionDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionDefaults.Click
        ' Any answer other than Yes leaves the options unchanged.
        If MsgBox("Are you sure you want to reset your options to the default values", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        g_UserOptions.ResetToDefaults()
        RefreshOptionsDisplay()
    End Sub

End Class
