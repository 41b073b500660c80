' One player's row in a season report for one round: an ID, the name as "LastName, FirstName", the
' round, the share of the match played and a pair of colours that mark an injury. One constructor
' fills a row from a round alone and another from a player's match record. Every property can also
' be set afterwards.
Imports FTLibrary

Public Class SeasonPlayerReport

    Private _id As Integer
    Private _name As String
    Private _round As String
    Private _percentage As String
    Private _backColour As String
    Private _foreColour As String

    Sub New()
    End Sub
    ''' <summary>
    ''' A round-only row has no Percentage, which stays Nothing, and plain Black text on White.
    ''' </summary>
    Sub New(ByVal player As Player, ByVal round As String)
        _id = player.ID
        ' Ann Smith gives "Smith, Ann", the same form as FullName with In_Code_Name but without
        ' the number.
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _round = round
        _backColour = "White"
        _foreColour = "Black"
    End Sub
    Sub New(ByVal player As MatchPlayer, ByVal match As Match)
        _id = player.ID
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _round = match.Round
        ' Both times are sums over the four quarters; in the example a player on the field all
        ' match has 2400 of 2400 seconds.
        _percentage = CalcPercent(player.MatchTime(), match.MatchTime(), False)
        _foreColour = "Black"
        ' Only Temporary, Permanent and Retired set a background. Any other value, including No,
        ' leaves BackColour as Nothing, unlike the round-only constructor, which sets White.
        Select Case player.InjuryStatus
            Case InjuryStatus.Temporary
                _backColour = "Yellow"
            Case InjuryStatus.Permanent
                _backColour = "#d21e1e"
                ' White text goes with the two darker backgrounds, Permanent and Retired.
                _foreColour = "White"
            Case InjuryStatus.Retired
                _backColour = "MidnightBlue"
                _foreColour = "White"
        End Select
    End Sub
    ''' <summary>
    ''' The property is text over an Integer field, so setting it converts the text to a number, and
    ''' reading it gives the number back as text.
    ''' </summary>
    Public Property ID() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public Property Round() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public Property Percentage() As String
        Get
            Return _percentage
        End Get
        Set(ByVal value As String)
            _percentage = value
        End Set
    End Property
    Public Property BackColour() As String
        Get
            Return _backColour
        End Get
        Set(ByVal value As String)
            _backColour = value
        End Set
    End Property
    Public Property ForeColour() As String
        Get
            Return _foreColour
        End Get
        Set(ByVal value As String)
            _foreColour = value
        End Set
    End Property
End Class
