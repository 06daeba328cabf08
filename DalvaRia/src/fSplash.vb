' Shows a splash image with four text lines and, once a second, lengthens a row of dots after
' "Loading". After m_iNumSeconds ticks, or on a double-click, it stops the timer and sets g_State
' to SIGNIN instead of closing itself. The timer is created in Load and stopped on Closing, on the
' final tick or on the double-click.
Imports SolsaRia

Public Class fSplash
    Inherits System.Windows.Forms.Form

    Private WithEvents m_Timer As Timer
    ''' <summary>
    ''' Keep this at 5 or below: the tick takes elapsed*2 characters of a 9-character string, so a
    ''' sixth second would ask for 10 and throw.
    ''' </summary>
    Private Const m_iNumSeconds As Integer = 4
    Private m_iNumSecondsElapsed As Integer = 0

    Private Sub fSplash_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Stops the timer so no Tick can set the state after the form starts closing.
        m_Timer.Enabled = False
    End Sub

    Private Sub fSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With CLabelWelnoRel1
            .Image = My.Resources.DalvaRia640

            .WelnoRelText(0) = "DalvaRia"
            .WelnorelTextTop(0) = 56
            .WelnoRelForeColor(0) = Drawing.Color.Green
            .WelnoRelBackColor(0) = Drawing.Color.Black
            .WelnorelDropshadowPosition(0) = New System.Drawing.Point(3, 4)
            .WelnoRelText(1) = g_VersionText
            .WelnorelTextTop(1) = 180
            .WelnoRelForeColor(1) = Drawing.Color.Violet
            .WelnoRelBackColor(1) = Drawing.Color.Black
            .WelnoRelFont(1) = New Drawing.Font("Tahoma", 14, Drawing.FontStyle.Bold)
            .WelnorelDropshadowPosition(1) = New System.Drawing.Point(2, 2)
            .WelnoRelText(2) = "All rights reserved" + vbCrLf + "Copyright 2007 by WelnoRel"
            .WelnorelTextTop(2) = Me.ClientSize.Height - 72
            .WelnoRelForeColor(2) = Drawing.Color.DarkBlue
            .WelnoRelBackColor(2) = Drawing.Color.Black
            .WelnoRelFont(2) = New Drawing.Font("Tahoma", 10, Drawing.FontStyle.Italic)
            .WelnorelDropshadowPosition(2) = New System.Drawing.Point(1, 1)
            .WelnoRelText(3) = "Loading"
            .WelnorelTextTop(3) = CInt(Me.ClientSize.Height / 2)
            .WelnoRelForeColor(3) = Drawing.Color.Black
            .WelnoRelBackColor(3) = Drawing.Color.Yellow
            .WelnoRelFont(3) = New Drawing.Font("Tahoma", 12, Drawing.FontStyle.Bold)
            .WelnorelDropshadowPosition(3) = New System.Drawing.Point(-1, -1)
        End With

        m_Timer = New Timer()
        m_Timer.Interval = 1000 ' 1 second
        m_Timer.Enabled = True
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer.Tick
        m_iNumSecondsElapsed += 1

        ' The limit is checked before the text is built. With 4 seconds, the fourth tick switches
        ' state, so the dots reach at most three.
        If m_iNumSecondsElapsed >= m_iNumSeconds Then
            m_Timer.Enabled = False
            g_State = GAMESTATE.SIGNIN
            Return
        End If

        Dim s As String = ". . . . ."
        ' Tick 1 adds ". " (2 characters), and tick 3 adds ". . . " (6 characters).
        CLabelWelnoRel1.WelnoRelText(3) = "Loading " + s.Substring(0, (m_iNumSecondsElapsed * 2))
        CLabelWelnoRel1.RefreshText(3)
    End Sub

    ''' <summary>
    ''' Skips the remaining wait. The timer is stopped first so a later tick cannot set the state a
    ''' second time.
    ''' </summary>
    Private Sub fSplash_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLabelWelnoRel1.DoubleClick
        m_Timer.Enabled = False
        g_State = GAMESTATE.SIGNIN
    End Sub
End Class
