Imports DalvaRia

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SplashTests
    <Fact>
    Public Sub MainShowsTheSplashThenSignIn()
        ' Defaults are saved before Main runs, so the sign-in step reads default options rather
        ' than whatever an earlier test left behind.
        Dim saved As New cUserOptions
        saved.ResetToDefaults()
        saved.Save()
        OnUi(Sub()
                 Dim seen As New List(Of String)
                 ' Main runs on the UI thread, so a 50 ms timer samples the open forms while it
                 ' runs and records each form type the first time it is seen.
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If Not seen.Contains(f.GetType().Name) Then seen.Add(f.GetType().Name)
                                        Next
                                        ' Setting CLOSE once sign-in has appeared lets Main
                                        ' return; otherwise the test would never finish.
                                        If seen.Contains("fSignIn") Then g_State = GAMESTATE.CLOSE
                                    End Sub
                 t.Start()
                 mCommon.Main()
                 t.Stop()
                 ' The order of first sightings shows the splash came before sign-in and that no
                 ' other form appeared.
                 Assert.Equal(New String() {"fSplash", "fSignIn"}, seen.ToArray())
             End Sub)
    End Sub
End Class
