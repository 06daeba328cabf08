''' <summary>
''' Keeps session records: the best hand, the biggest pot, the most money and the highest ante, each
''' with the name of who set it, plus a running rake total. Each Set method replaces its record only
''' when the new value is strictly greater and returns whether it did, so on a tie the earlier
''' holder is kept. ToString and FromString use the same twelve pipe-separated fields in a fixed
''' order, so a change to one needs the matching change in the other. GetText formats the records
''' for display.
''' </summary>
Public Class cStats
  Private m_BestHandPH As cPoker.POKERHAND = cPoker.POKERHAND.FOLDED
  ''' <summary>
  ''' Holds ranks(0) and ranks(1) of the best hand. Only the first is used when comparing.
  ''' </summary>
  Private m_BestHandRanks(1) As Integer
  Private m_BestHandText As String = ""
  Private m_BestHandWho As String = ""
  Private m_BiggestPot As Integer = 0
  Private m_BiggestPotWho As String = ""
  Private m_MostMoney As Integer = 0
  Private m_MostMoneyWho As String = ""
  Private m_MaxAnte As Integer = 0
  Private m_MaxAnteWho As String = ""
  Private m_TotalRake As Integer = 0

  Public Sub Init()
    m_BestHandPH = cPoker.POKERHAND.FOLDED
    m_BestHandRanks(0) = 0
    m_BestHandRanks(1) = 0
    m_BestHandText = ""
    m_BestHandWho = ""

    m_BiggestPot = 0
    m_BiggestPotWho = ""
    m_MostMoney = 0
    m_MostMoneyWho = ""
    m_MaxAnte = 0
    m_MaxAnteWho = ""
    m_TotalRake = 0
  End Sub

  Public Overrides Function ToString() As String
    Dim sRet As String
    ' Field order is: hand kind as a number, the two ranks, the hand text, who, then the pot,
    ' money and ante value/name pairs, and finally the rake.
    sRet = Val(m_BestHandPH).ToString & "|" & m_BestHandRanks(0).ToString & "|" & m_BestHandRanks(1).ToString & "|" & _
    m_BestHandText & "|" & _
    m_BestHandWho
    sRet &= "|" & m_BiggestPot & "|" & _
    m_BiggestPotWho & "|" & _
    m_MostMoney & "|" & _
    m_MostMoneyWho & "|" & _
    m_MaxAnte & "|" & _
    m_MaxAnteWho

    sRet &= "|" & m_TotalRake
    Return sRet
  End Function
  Public Sub FromString(ByVal sText As String)
    ' An empty string leaves all current values unchanged.
    If sText = "" Then Exit Sub
    Dim s() As String = sText.Split("|"c)
    ' With fewer than twelve fields, the index error is swallowed. Fields before the missing one
    ' take their new values and the rest keep their old ones, so an eleven-field string updates
    ' everything except the rake.
    Try
      m_BestHandPH = System.Enum.ToObject(GetType(cPoker.POKERHAND), CType(Val(s(0)), Integer))
      m_BestHandRanks(0) = Val(s(1))
      m_BestHandRanks(1) = Val(s(2))
      m_BestHandText = s(3)
      m_BestHandWho = s(4)

      m_BiggestPot = Val(s(5))
      m_BiggestPotWho = s(6)
      m_MostMoney = Val(s(7))
      m_MostMoneyWho = s(8)
      m_MaxAnte = Val(s(9))
      m_MaxAnteWho = s(10)
      ' Assigns the string directly and relies on VB's implicit conversion to Integer.
      m_TotalRake = s(11)
    Catch ex As Exception
    End Try
  End Sub


  Public Function GetText() As String
    ' When no best hand has been recorded, nothing else is shown, even if other records are set.
    If m_BestHandText = "" Then Return "No hands revealed"

    Dim sRet As String
    sRet = "Best hand: " & _
    m_BestHandText & _
    " (" & m_BestHandWho & ")" & vbCrLf & _
    "Best pot: " & _
    m_BiggestPot.ToString & _
    " (" & m_BiggestPotWho & ")" & vbCrLf & _
    "Most money: " & (m_MostMoney.ToString) & _
    " (" & m_MostMoneyWho & ")" & vbCrLf & _
    "Highest Ante: " & (m_MaxAnte.ToString) & _
    " (" & m_MaxAnteWho & ")" & vbCrLf & "Total rake: " & g_cStats.TotalRake
    Return sRet
  End Function

  ''' <summary>
  ''' Compares by hand kind and first rank through cPokerHand.CompareTo. The second rank is stored
  ''' but never compared.
  ''' </summary>
  Public Function SetBestHand(ByVal cph As cPoker.cPokerHand, ByVal sWho As String) As Boolean
    If cph.CompareTo(m_BestHandPH, m_BestHandRanks(0)) > 0 Then
      m_BestHandPH = cph.ph
      m_BestHandRanks(0) = cph.ranks(0)
      m_BestHandRanks(1) = cph.ranks(1)
      m_BestHandText = cph.sText
      m_BestHandWho = sWho
      Return True
    End If
    Return False
  End Function

  Public Function SetBiggestPot(ByVal iPot As Integer, ByVal sWho As String) As Boolean
    ' The record starts at 0, so a pot of 0 or less is never recorded.
    If iPot > m_BiggestPot Then
      m_BiggestPot = iPot
      m_BiggestPotWho = sWho
      Return True
    End If
    Return False
  End Function

  Public Function SetMostMoney(ByVal iCash As Integer, ByVal sWho As String) As Boolean
    If iCash > m_MostMoney Then
      m_MostMoney = iCash
      m_MostMoneyWho = sWho
      Return True
    End If
    Return False
  End Function

  Public Function SetMaxAnte(ByVal iAnte As Integer, ByVal sWho As String) As Boolean
    If iAnte > m_MaxAnte Then
      m_MaxAnte = iAnte
      m_MaxAnteWho = sWho
      Return True
    End If
    Return False
  End Function


  Public Property TotalRake() As Integer
    Get
      Return m_TotalRake
    End Get
    Set(ByVal Value As Integer)
      m_TotalRake = Value
    End Set
  End Property
End Class
