' Holds the player settings in fields whose initializers double as first-run values. New reads
' every key through cRegistry, passing the current field value along with each key, and Save
' writes the same keys back. Some values are exposed in converted forms: the table type as a
' string, quick start as an integer, and the speed name as a numeric factor. ResetToDefaults
' changes the fields in memory only; nothing reaches the registry until Save is called.
Imports SolsaRia

''' <summary>
''' Player settings kept under the "DalvaRia" registry section; New loads them and Save writes them
''' back.
''' </summary>
Public Class cUserOptions

    Public NumPlayers As Integer = 7
    Public sSpeed As String = "Medium"
    Public bHardwareButtons As Boolean = False
    Private m_Deck As Integer = 1
    Private m_FoldSpeed As Boolean = True
    Private m_FoldSkip As Boolean = False
    Private m_ShowHints As Boolean = False
    Private m_ShowSplash As Boolean = True
    Private m_BackgroundImage As Integer = 0
    Private m_QuickStart As Boolean = False
    Private m_StartMoney As Integer = 1000

    ''' <summary>
    ''' The members take the default values 0 and 1, and Save stores that number, so reordering them
    ''' would change what already stored settings mean.
    ''' </summary>
    Public Enum eTABLETYPE
        FRIENDLY
        VEGAS
    End Enum
    Private m_TableType As eTABLETYPE = eTABLETYPE.VEGAS


    Public Sub ResetToDefaults()
        NumPlayers = 7
        sSpeed = "Medium"
        bHardwareButtons = True
        m_Deck = 1
        m_FoldSpeed = True
        m_FoldSkip = False
        m_ShowHints = True
        m_ShowSplash = True
        m_BackgroundImage = 0
        m_QuickStart = False
        m_TableType = eTABLETYPE.VEGAS
        m_StartMoney = 1000
    End Sub



    Public Property TableType() As eTABLETYPE
        Get
            Return m_TableType
        End Get
        Set(ByVal value As eTABLETYPE)
            m_TableType = value
        End Set
    End Property
    ''' <summary>
    ''' Only the exact string "Vegas" selects VEGAS and any other value falls to FRIENDLY. Likewise,
    ''' the getter reports every non-VEGAS value as "Friendly".
    ''' </summary>
    Public Property sTableType() As String
        Get
            Select Case m_TableType
                Case eTABLETYPE.VEGAS
                    Return "Vegas"
                Case Else
                    Return "Friendly"
            End Select
        End Get
        Set(ByVal value As String)
            Select Case value
                Case "Vegas"
                    m_TableType = eTABLETYPE.VEGAS
                Case Else
                    m_TableType = eTABLETYPE.FRIENDLY
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Exposes the flag as an integer using VB conversions: True reads back as -1 and False as 0,
    ''' and setting any nonzero value stores True.
    ''' </summary>
    Public Property QuickStart() As Integer
        Get
            Return CInt(m_QuickStart)
        End Get
        Set(ByVal value As Integer)
            m_QuickStart = CBool(value)
        End Set
    End Property


    Public Property StartMoney() As Integer
        Get
            Return m_StartMoney
        End Get
        Set(ByVal value As Integer)
            m_StartMoney = value
        End Set
    End Property

    Public Property FoldSpeed() As Boolean
        Get
            Return m_FoldSpeed
        End Get
        Set(ByVal value As Boolean)
            m_FoldSpeed = value
        End Set
    End Property
    Public Property FoldSkip() As Boolean
        Get
            Return m_FoldSkip
        End Get
        Set(ByVal value As Boolean)
            m_FoldSkip = value
        End Set
    End Property
    Public Property ShowHints() As Boolean
        Get
            Return m_ShowHints
        End Get
        Set(ByVal value As Boolean)
            m_ShowHints = value
        End Set
    End Property
    Public Property ShowSplash() As Boolean
        Get
            Return m_ShowSplash
        End Get
        Set(ByVal value As Boolean)
            m_ShowSplash = value
        End Set
    End Property

    Public Property Deck() As Integer
        Get
            Return m_Deck
        End Get
        Set(ByVal value As Integer)
            m_Deck = value
        End Set
    End Property
    Public Property BackgroundImage() As Integer
        Get
            Return m_BackgroundImage
        End Get
        Set(ByVal value As Integer)
            m_BackgroundImage = value
        End Set
    End Property

    Public Sub SetSpeed(ByVal _sSpeed As String)
        sSpeed = _sSpeed
    End Sub

    ''' <summary>
    ''' Maps the speed name to a factor: "Slow" gives 1.5, "Fast" 0.2 and "Zippy" 0.0, while
    ''' "Medium" or any unrecognised name gives 0.8.
    ''' </summary>
    Public ReadOnly Property Speed() As Double
        Get
            Select Case sSpeed
                Case "Slow"
                    Return 1.5
                Case "Fast"
                    Return 0.2
                Case "Zippy"
                    Return 0.0
                Case Else
                    Return 0.8
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field initializers run before this body, so each value passed to GetSetting is the
    ''' initializer's value. Numeric keys go through Val, which reads a leading number and yields 0
    ''' for text without one. Boolean keys go through CBool, which throws on text that is neither a
    ''' Boolean nor a number.
    ''' </summary>
    Public Sub New()
        NumPlayers = CInt(Val(cRegistry.GetSetting("DalvaRia", "NumPlayers", NumPlayers.ToString)))
        sSpeed = cRegistry.GetSetting("DalvaRia", "Speed", sSpeed)
        bHardwareButtons = CBool(cRegistry.GetSetting("DalvaRia", "HardwareButtons", bHardwareButtons))
        m_Deck = CInt(Val(cRegistry.GetSetting("DalvaRia", "Deck", m_Deck.ToString)))
        m_FoldSpeed = CBool(cRegistry.GetSetting("DalvaRia", "FoldSpeed", m_FoldSpeed.ToString))
        m_FoldSkip = CBool(cRegistry.GetSetting("DalvaRia", "FoldSkip", m_FoldSkip.ToString))
        m_ShowHints = CBool(cRegistry.GetSetting("DalvaRia", "ShowHints", m_ShowHints.ToString))
        m_ShowSplash = CBool(cRegistry.GetSetting("DalvaRia", "ShowSplash", m_ShowSplash.ToString))
        m_BackgroundImage = CInt(Val(cRegistry.GetSetting("DalvaRia", "BackgroundImage", m_BackgroundImage.ToString)))
        m_QuickStart = CBool(cRegistry.GetSetting("DalvaRia", "QuickStart", m_QuickStart.ToString))
        ' TableType is converted with CInt directly rather than through Val, so non-numeric stored
        ' text throws here. The value passed along is the enum's number, for example "1" for
        ' VEGAS.
        m_TableType = CType(CInt(cRegistry.GetSetting("DalvaRia", "TableType", Val(m_TableType).ToString)), eTABLETYPE)
        m_StartMoney = CInt(Val(cRegistry.GetSetting("DalvaRia", "StartMoney", Val(m_StartMoney).ToString)))
    End Sub

    Public Sub Save()
        cRegistry.SaveSetting("DalvaRia", "NumPlayers", NumPlayers.ToString)
        cRegistry.SaveSetting("DalvaRia", "Speed", sSpeed)
        cRegistry.SaveSetting("DalvaRia", "HardwareButtons", bHardwareButtons)
        cRegistry.SaveSetting("DalvaRia", "Deck", m_Deck.ToString)
        cRegistry.SaveSetting("DalvaRia", "FoldSpeed", m_FoldSpeed)
        cRegistry.SaveSetting("DalvaRia", "FoldSkip", m_FoldSkip)
        cRegistry.SaveSetting("DalvaRia", "ShowHints", m_ShowHints)
        cRegistry.SaveSetting("DalvaRia", "ShowSplash", m_ShowSplash)
        cRegistry.SaveSetting("DalvaRia", "BackgroundImage", m_BackgroundImage.ToString)
        cRegistry.SaveSetting("DalvaRia", "QuickStart", m_QuickStart.ToString)
        ' TableType is stored as its enum number and QuickStart as "True" or "False", matching the
        ' CInt and CBool reads in New.
        cRegistry.SaveSetting("DalvaRia", "TableType", Val(m_TableType).ToString)
        cRegistry.SaveSetting("DalvaRia", "StartMoney", Val(m_StartMoney).ToString)
    End Sub
End Class
