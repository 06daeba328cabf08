Imports System.Reflection
Imports DalvaRia
Imports SolsaRia

''' <summary>Reaches into forms and controls the way the program's own events would.</summary>
Module Helpers
    Private Const ALL As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Function FieldOf(ByVal t As Type, ByVal sName As String) As FieldInfo
        Do While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(sName, ALL)
            If f IsNot Nothing Then Return f
            f = t.GetField("_" & sName, ALL)
            If f IsNot Nothing Then Return f
            t = t.BaseType
        Loop
        Throw New MissingFieldException(sName)
    End Function

    Function Field(ByVal o As Object, ByVal sName As String) As Object
        Return FieldOf(o.GetType(), sName).GetValue(o)
    End Function

    Sub SetField(ByVal o As Object, ByVal sName As String, ByVal value As Object)
        FieldOf(o.GetType(), sName).SetValue(o, value)
    End Sub

    Function CallPrivate(ByVal o As Object, ByVal sName As String, ParamArray args() As Object) As Object
        ' Of several overloads, the one whose parameters take these arguments.
        Dim m As MethodInfo = o.GetType().GetMethods(ALL).Single(Function(mi) mi.Name = sName AndAlso mi.GetParameters().Length = args.Length AndAlso
            mi.GetParameters().Zip(args, Function(pi, a) a Is Nothing OrElse pi.ParameterType.IsInstanceOfType(a)).All(Function(b) b))
        Return m.Invoke(o, args)
    End Function

    Private ReadOnly m_Work As New Concurrent.BlockingCollection(Of Action)
    Private m_UiThread As Threading.Thread

    ''' <summary>
    ''' Runs a test's body on the one thread that owns every form, as in the program, so that the
    ''' message loops of menus and dialogs see the timers and windows of earlier tests' thread.
    ''' </summary>
    Sub OnUi(ByVal body As Action)
        If Threading.Thread.CurrentThread Is m_UiThread Then body() : Return
        If m_UiThread Is Nothing Then
            m_UiThread = New Threading.Thread(Sub()
                                                  For Each a As Action In m_Work.GetConsumingEnumerable()
                                                      a()
                                                  Next
                                              End Sub) With {.IsBackground = True}
            m_UiThread.SetApartmentState(Threading.ApartmentState.STA)
            m_UiThread.Start()
        End If
        Dim err As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim
            m_Work.Add(Sub()
                           Try
                               body()
                           Catch ex As Exception
                               err = ex
                           End Try
                           done.Set()
                       End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Lets the message loop run until the condition holds or the time is up.</summary>
    Function Pump(ByVal bDone As Func(Of Boolean), Optional ByVal iMilliseconds As Integer = 20000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until bDone()
            If sw.ElapsedMilliseconds > iMilliseconds Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Answers every modal dialog (message boxes included) with the given result while it runs, and
    ''' records their captions and texts.
    ''' </summary>
    Class DialogAnswerer
        Implements IDisposable
        Public Answer As DialogResult
        ''' <summary>Runs on each dialog before it is answered, as a user filling it in.</summary>
        Public OnDialog As Action(Of Form)
        Public ReadOnly Seen As New List(Of String)
        Private WithEvents m_Timer As New Timer With {.Interval = 50}

        Sub New(ByVal answer As DialogResult)
            Me.Answer = answer
            m_Timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If f.Modal AndAlso f.Visible Then
                    Dim sText As String = f.Text
                    ' Mono's message box keeps its message in a field of its own.
                    Dim fi As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", ALL)
                    If fi IsNot Nothing Then sText &= "|" & CStr(fi.GetValue(f))
                    For Each c As Control In f.Controls
                        sText &= "|" & c.Text
                    Next
                    Seen.Add(f.GetType().Name & ":" & sText)
                    If OnDialog IsNot Nothing Then OnDialog(f)
                    f.DialogResult = Answer
                End If
            Next
        End Sub

        Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Stop()
        End Sub
    End Class

    ''' <summary>A fresh program state, as Main sets it up, with a new player signed in.</summary>
    Sub NewProgram(Optional ByVal sPlayer As String = "Tester")
        ' Main sets the data folder before anything else.
        GetType(mCommon).GetField("m_DataFolder", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Environment.GetFolderPath(Environment.SpecialFolder.Personal))
        g_Init()
        g_ClearHOF()
        ' Earlier tests may have saved options: start from the defaults.
        g_UserOptions.ResetToDefaults()
        g_UserOptions.ShowHints = False
        g_UserOptions.Deck = 0
        g_UserOptions.sSpeed = "Zippy"
        g_UserOptions.TableType = cUserOptions.eTABLETYPE.VEGAS
        g_NewGame(sPlayer)
        g_cPokerGame.Dealer = 0
        g_cPokerGame.Ante = 1
        g_SetGame(0)
    End Sub

    ''' <summary>A hand holding the given cards, such as "QH", "TC" or "2S".</summary>
    Function MakeHand(ByVal iIndex As Integer, ParamArray sCards() As String) As cHand
        Dim h As New cHand(iIndex) With {.Width = 20, .Height = 140}
        For n As Integer = 0 To sCards.Length - 1
            h.DealCard(n, ParseCard(sCards(n)))
        Next
        Return h
    End Function

    Function ParseCard(ByVal s As String) As cCard
        Dim iRank As Integer = "23456789TJQKA".IndexOf(s(0)) + 2
        Dim eSuit As cCard.SUITENUM = CType("CDHS".IndexOf(s(1)), cCard.SUITENUM)
        Return New cCard(iRank, eSuit)
    End Function
End Module
