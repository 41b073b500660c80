Imports FTLibrary

''' <summary>
''' One row of the quarter-three rotations report, pairing the player going off with the player
''' coming on. Each side is filled only when its timeline is given, so a row can hold one side
''' alone.
''' </summary>
Public Class RotationsQ3Report

    Private _offTime As String
    Private _offName As String
    Private _offQuarterPercent As String
    Private _offMatchPercent As String
    Private _offBackColour As String

    Private _onTime As String
    Private _onName As String
    Private _onQuarterPercent As String
    Private _onMatchPercent As String
    Private _onBackColour As String

    ''' <summary>
    ''' Either timeline may be Nothing. That side's fields then stay Nothing and read back as empty.
    ''' When a timeline is given, match must not be Nothing, because the player's name is looked up
    ''' through it.
    ''' </summary>
    Sub New(ByVal offTimeline As MatchTeamTimeline, ByVal onTimeline As MatchTeamTimeline, ByVal match As Match, ByVal teamType As String)

        If offTimeline IsNot Nothing Then
            _offTime = CalcMinutes(offTimeline.QuarterTime, True)
            ' The name comes from the match team's player list, keyed by the timeline player's
            ' MatchID. teamType must therefore pick the team that holds this player, and the entry
            ' found must be a Player or CType throws.
            _offName = CType(match.Team(teamType).Players(offTimeline.Player.MatchID), Player).FullName(PlayerNameType.In_Code_Name, True)
            If offTimeline.Type = 3 Then _offName = _offName.Insert(0, "[SUB] ")
            ' This is the player's quarter time as a share of the timeline's quarter time.
            _offQuarterPercent = CalcPercent(offTimeline.Player.QuarterTime, offTimeline.QuarterTime, True)
            ' This is the same share, taken over the whole match instead of the quarter.
            _offMatchPercent = CalcPercent(offTimeline.Player.MatchTime, offTimeline.MatchTime, True)
            _offBackColour = offTimeline.Player.RotationColour.Name
        End If

        ' The on side follows the same rules as the off side, using the incoming timeline.
        If onTimeline IsNot Nothing Then
            _onTime = CalcMinutes(onTimeline.QuarterTime, True)
            _onName = CType(match.Team(teamType).Players(onTimeline.Player.MatchID), Player).FullName(PlayerNameType.In_Code_Name, True)
            If onTimeline.Type = 4 Then _onName = _onName.Insert(0, "[SUB] ")
            _onQuarterPercent = CalcPercent(onTimeline.Player.QuarterTime, onTimeline.QuarterTime, True)
            _onMatchPercent = CalcPercent(onTimeline.Player.MatchTime, onTimeline.MatchTime, True)
            _onBackColour = onTimeline.Player.RotationColour.Name
        End If
    End Sub
    Public ReadOnly Property OffTime() As String
        Get
            Return _offTime
        End Get
    End Property
    Public ReadOnly Property OffName() As String
        Get
            Return _offName
        End Get
    End Property
    Public ReadOnly Property OffQuarterPercent() As String
        Get
            Return _offQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OffMatchPercent() As String
        Get
            Return _offMatchPercent
        End Get
    End Property
    Public ReadOnly Property OffBackColour() As String
        Get
            Return _offBackColour
        End Get
    End Property
    ''' <summary>
    ''' White text is used only for these four exact background names. Any other name, including
    ''' Nothing when the off timeline was absent, gives black.
    ''' </summary>
    Public ReadOnly Property OffForeColour() As String
        Get
            If _offBackColour = "Blue" Or _offBackColour = "Green" Or _
               _offBackColour = "Purple" Or _offBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
    Public ReadOnly Property OnTime() As String
        Get
            Return _onTime
        End Get
    End Property
    Public ReadOnly Property OnName() As String
        Get
            Return _onName
        End Get
    End Property
    Public ReadOnly Property OnQuarterPercent() As String
        Get
            Return _onQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OnMatchPercent() As String
        Get
            Return _onMatchPercent
        End Get
    End Property
    Public ReadOnly Property OnBackColour() As String
        Get
            Return _onBackColour
        End Get
    End Property
    ''' <summary>
    ''' This follows the same rule as OffForeColour, applied to the incoming player's background.
    ''' </summary>
    Public ReadOnly Property OnForeColour() As String
        Get
            If _onBackColour = "Blue" Or _onBackColour = "Green" Or _
               _onBackColour = "Purple" Or _onBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
End Class

''' <summary>
''' Same members and rules as RotationsQ3Report, used for quarter four.
''' </summary>
Public Class RotationsQ4Report

    Private _offTime As String
    Private _offName As String
    Private _offQuarterPercent As String
    Private _offMatchPercent As String
    Private _offBackColour As String

    Private _onTime As String
    Private _onName As String
    Private _onQuarterPercent As String
    Private _onMatchPercent As String
    Private _onBackColour As String

    Sub New(ByVal offTimeline As MatchTeamTimeline, ByVal onTimeline As MatchTeamTimeline, ByVal match As Match, ByVal teamType As String)

        If offTimeline IsNot Nothing Then
            _offTime = CalcMinutes(offTimeline.QuarterTime, True)
            _offName = CType(match.Team(teamType).Players(offTimeline.Player.MatchID), Player).FullName(PlayerNameType.In_Code_Name, True)
            If offTimeline.Type = 3 Then _offName = _offName.Insert(0, "[SUB] ")
            _offQuarterPercent = CalcPercent(offTimeline.Player.QuarterTime, offTimeline.QuarterTime, True)
            _offMatchPercent = CalcPercent(offTimeline.Player.MatchTime, offTimeline.MatchTime, True)
            _offBackColour = offTimeline.Player.RotationColour.Name
        End If

        If onTimeline IsNot Nothing Then
            _onTime = CalcMinutes(onTimeline.QuarterTime, True)
            _onName = CType(match.Team(teamType).Players(onTimeline.Player.MatchID), Player).FullName(PlayerNameType.In_Code_Name, True)
            If onTimeline.Type = 4 Then _onName = _onName.Insert(0, "[SUB] ")
            _onQuarterPercent = CalcPercent(onTimeline.Player.QuarterTime, onTimeline.QuarterTime, True)
            _onMatchPercent = CalcPercent(onTimeline.Player.MatchTime, onTimeline.MatchTime, True)
            _onBackColour = onTimeline.Player.RotationColour.Name
        End If
    End Sub
    Public ReadOnly Property OffTime() As String
        Get
            Return _offTime
        End Get
    End Property
    Public ReadOnly Property OffName() As String
        Get
            Return _offName
        End Get
    End Property
    Public ReadOnly Property OffQuarterPercent() As String
        Get
            Return _offQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OffMatchPercent() As String
        Get
            Return _offMatchPercent
        End Get
    End Property
    Public ReadOnly Property OffBackColour() As String
        Get
            Return _offBackColour
        End Get
    End Property
    Public ReadOnly Property OffForeColour() As String
        Get
            If _offBackColour = "Blue" Or _offBackColour = "Green" Or _
               _offBackColour = "Purple" Or _offBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
    Public ReadOnly Property OnTime() As String
        Get
            Return _onTime
        End Get
    End Property
    Public ReadOnly Property OnName() As String
        Get
            Return _onName
        End Get
    End Property
    Public ReadOnly Property OnQuarterPercent() As String
        Get
            Return _onQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OnMatchPercent() As String
        Get
            Return _onMatchPercent
        End Get
    End Property
    Public ReadOnly Property OnBackColour() As String
        Get
            Return _onBackColour
        End Get
    End Property
    Public ReadOnly Property OnForeColour() As String
        Get
            If _onBackColour = "Blue" Or _onBackColour = "Green" Or _
               _onBackColour = "Purple" Or _onBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
End Class

''' <summary>
''' One player's row in the season report, with a name, a round, the share of match time played and
''' colours.
''' </summary>
Public Class SeasonPlayerReport

    ''' <summary>
    ''' The ID is held as an Integer even though its property exposes a String.
    ''' </summary>
    Private _id As Integer
    Private _name As String
    Private _round As String
    Private _percentage As String
    Private _backColour As String
    Private _foreColour As String

    ''' <summary>
    ''' This leaves every field unset, so ID reads as "0" and the other properties read as Nothing.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' This row has no match, so Percentage stays Nothing and the background is plain white.
    ''' </summary>
    Sub New(ByVal player As Player, ByVal round As String)
        _id = player.ID
        ' The name is written last name first, then a comma and the first name.
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _round = round
        _backColour = "White"
        _foreColour = "Black"
    End Sub
    ''' <summary>
    ''' This row is for a played match. Its background depends on the player's injury status.
    ''' </summary>
    Sub New(ByVal player As MatchPlayer, ByVal match As Match)
        _id = player.ID
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _round = match.Round
        ' This is the player's match time as a share of the match's total time.
        _percentage = CalcPercent(player.MatchTime(), match.MatchTime(), False)
        _foreColour = "Black"
        ' Only statuses 1 to 3 set a background. Any other value, including 0, leaves BackColour
        ' as Nothing, unlike the round-only constructor, which sets White.
        Select Case player.InjuryStatus
            Case 1  ' Minor
                _backColour = "Yellow"
            Case 2  ' Moderate
                _backColour = "#d21e1e"
                ' White text goes with the two darker backgrounds, for statuses 2 and 3.
                _foreColour = "White"
            Case 3  ' Major
                _backColour = "MidnightBlue"
                _foreColour = "White"
        End Select
    End Sub
    ''' <summary>
    ''' The getter turns the stored number into text. The setter needs numeric text or the
    ''' conversion to Integer throws.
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

''' <summary>
''' Summary row for one match of a team's season. It is built empty and filled through setters.
''' Result, the colours, Time and the rates are worked out each time they are read.
''' </summary>
Public Class SeasonMatchReport

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal.
    ''' </summary>
    Private _rotationsAverage As Integer
    ''' <summary>
    ''' These are raw time values. The Time properties format them on read.
    ''' </summary>
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    Public ReadOnly Property Blank() As String
        Get
            Return ""
        End Get
    End Property

    Sub New()

    End Sub

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property
    Public Property RoundNumber() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public ReadOnly Property RoundName() As String
        Get
            ' For example, round "5" and opposition "X" give "Round 5 vs. X".
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    ''' <summary>
    ''' The setter takes the winner's name. The getter compares it with Team first, then with
    ''' Opposition, and any other value, such as an empty name, reads as Draw. Visual Basic compares
    ''' Nothing as an empty string, so a row whose Team and result are both unset reads as Won.
    ''' </summary>
    Public Property Result() As String
        Get
            If _result = _team Then
                Return "Won"
            ElseIf _result = _opposition Then
                Return "Lost"
            Else
                Return "Draw"
            End If
        End Get
        Set(ByVal value As String)
            _result = value
        End Set
    End Property
    Public ReadOnly Property ResultBackColour() As String
        Get
            ' This is keyed on the exact words Result returns, so a change to those words needs
            ' the same change here.
            Select Case Result
                Case "Won"
                    Return "LightGreen"
                Case "Lost"
                    Return "LightCoral"
                Case "Draw"
                    Return "LemonChiffon"
                Case Else
                    Return "White"
            End Select
        End Get
    End Property
    Public Property ResultTotal() As String
        Get
            Return _resultTotal
        End Get
        Set(ByVal value As String)
            _resultTotal = value
        End Set
    End Property
    Public Property Score() As Integer
        Get
            Return _score
        End Get
        Set(ByVal value As Integer)
            _score = value
        End Set
    End Property
    Public Property ScoreTotal() As Integer
        Get
            Return _scoreTotal
        End Get
        Set(ByVal value As Integer)
            _scoreTotal = value
        End Set
    End Property
    Public Property Rotations() As Integer
        Get
            Return _rotations
        End Get
        Set(ByVal value As Integer)
            _rotations = value
        End Set
    End Property
    ''' <summary>
    ''' The value is declared Decimal but stored in an Integer field, so it is rounded to a whole
    ''' number. Visual Basic rounds halves to even, so 2.5 reads back as 2 and 3.5 as 4.
    ''' </summary>
    Public Property RotationsAverage() As Decimal
        Get
            Return _rotationsAverage
        End Get
        Set(ByVal value As Decimal)
            _rotationsAverage = value
        End Set
    End Property
    ''' <summary>
    ''' The setter needs numeric text, which is stored as a whole number. The getter returns
    ''' CalcMinutes' rendering of that number, not the text that was set.
    ''' </summary>
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property
    ''' <summary>
    ''' The same conversion rules as Time apply to the average time.
    ''' </summary>
    Public Property TimeAverage() As String
        Get
            Return CalcMinutes(_timeAverage, False)
        End Get
        Set(ByVal value As String)
            _timeAverage = value
        End Set
    End Property
    Public Property Speed() As String
        Get
            Return _speed
        End Get
        Set(ByVal value As String)
            _speed = value
        End Set
    End Property
    Public Property SpeedAverage() As String
        Get
            Return _speedAverage
        End Get
        Set(ByVal value As String)
            _speedAverage = value
        End Set
    End Property
    ''' <summary>
    ''' The rate uses the raw stored time and rotation count, not the formatted Time text.
    ''' </summary>
    Public ReadOnly Property Rate() As String
        Get
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    ''' <summary>
    ''' This uses the rounded whole-number average, so any fraction set through RotationsAverage is
    ''' not part of this rate.
    ''' </summary>
    Public ReadOnly Property RateAverage() As String
        Get
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class

''' <summary>
''' Same members and rules as SeasonMatchReport, used for quarter one.
''' </summary>
Public Class SeasonQ1Report

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal, so set values are rounded
    ''' to whole numbers.
    ''' </summary>
    Private _rotationsAverage As Integer
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    Public ReadOnly Property Blank() As String
        Get
            Return ""
        End Get
    End Property

    Sub New()

    End Sub

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property
    Public Property RoundNumber() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public ReadOnly Property RoundName() As String
        Get
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    ''' <summary>
    ''' Won is tested before Lost, and anything matching neither name reads as Draw.
    ''' </summary>
    Public Property Result() As String
        Get
            If _result = _team Then
                Return "Won"
            ElseIf _result = _opposition Then
                Return "Lost"
            Else
                Return "Draw"
            End If
        End Get
        Set(ByVal value As String)
            _result = value
        End Set
    End Property
    Public ReadOnly Property ResultBackColour() As String
        Get
            Select Case Result
                Case "Won"
                    Return "LightGreen"
                Case "Lost"
                    Return "LightCoral"
                Case "Draw"
                    Return "LemonChiffon"
                Case Else
                    Return "White"
            End Select
        End Get
    End Property
    Public Property ResultTotal() As String
        Get
            Return _resultTotal
        End Get
        Set(ByVal value As String)
            _resultTotal = value
        End Set
    End Property
    Public Property Score() As Integer
        Get
            Return _score
        End Get
        Set(ByVal value As Integer)
            _score = value
        End Set
    End Property
    Public Property ScoreTotal() As Integer
        Get
            Return _scoreTotal
        End Get
        Set(ByVal value As Integer)
            _scoreTotal = value
        End Set
    End Property
    Public Property Rotations() As Integer
        Get
            Return _rotations
        End Get
        Set(ByVal value As Integer)
            _rotations = value
        End Set
    End Property
    Public Property RotationsAverage() As Decimal
        Get
            Return _rotationsAverage
        End Get
        Set(ByVal value As Decimal)
            _rotationsAverage = value
        End Set
    End Property
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property
    Public Property TimeAverage() As String
        Get
            Return CalcMinutes(_timeAverage, False)
        End Get
        Set(ByVal value As String)
            _timeAverage = value
        End Set
    End Property
    Public Property Speed() As String
        Get
            Return _speed
        End Get
        Set(ByVal value As String)
            _speed = value
        End Set
    End Property
    Public Property SpeedAverage() As String
        Get
            Return _speedAverage
        End Get
        Set(ByVal value As String)
            _speedAverage = value
        End Set
    End Property
    Public ReadOnly Property Rate() As String
        Get
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class

''' <summary>
''' Same members and rules as SeasonMatchReport, used for quarter two.
''' </summary>
Public Class SeasonQ2Report

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal, so set values are rounded
    ''' to whole numbers.
    ''' </summary>
    Private _rotationsAverage As Integer
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    Public ReadOnly Property Blank() As String
        Get
            Return ""
        End Get
    End Property

    Sub New()

    End Sub

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property
    Public Property RoundNumber() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public ReadOnly Property RoundName() As String
        Get
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    ''' <summary>
    ''' Won is tested before Lost, and anything matching neither name reads as Draw.
    ''' </summary>
    Public Property Result() As String
        Get
            If _result = _team Then
                Return "Won"
            ElseIf _result = _opposition Then
                Return "Lost"
            Else
                Return "Draw"
            End If
        End Get
        Set(ByVal value As String)
            _result = value
        End Set
    End Property
    Public ReadOnly Property ResultBackColour() As String
        Get
            Select Case Result
                Case "Won"
                    Return "LightGreen"
                Case "Lost"
                    Return "LightCoral"
                Case "Draw"
                    Return "LemonChiffon"
                Case Else
                    Return "White"
            End Select
        End Get
    End Property
    Public Property ResultTotal() As String
        Get
            Return _resultTotal
        End Get
        Set(ByVal value As String)
            _resultTotal = value
        End Set
    End Property
    Public Property Score() As Integer
        Get
            Return _score
        End Get
        Set(ByVal value As Integer)
            _score = value
        End Set
    End Property
    Public Property ScoreTotal() As Integer
        Get
            Return _scoreTotal
        End Get
        Set(ByVal value As Integer)
            _scoreTotal = value
        End Set
    End Property
    Public Property Rotations() As Integer
        Get
            Return _rotations
        End Get
        Set(ByVal value As Integer)
            _rotations = value
        End Set
    End Property
    Public Property RotationsAverage() As Decimal
        Get
            Return _rotationsAverage
        End Get
        Set(ByVal value As Decimal)
            _rotationsAverage = value
        End Set
    End Property
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property
    Public Property TimeAverage() As String
        Get
            Return CalcMinutes(_timeAverage, False)
        End Get
        Set(ByVal value As String)
            _timeAverage = value
        End Set
    End Property
    Public Property Speed() As String
        Get
            Return _speed
        End Get
        Set(ByVal value As String)
            _speed = value
        End Set
    End Property
    Public Property SpeedAverage() As String
        Get
            Return _speedAverage
        End Get
        Set(ByVal value As String)
            _speedAverage = value
        End Set
    End Property
    Public ReadOnly Property Rate() As String
        Get
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class

''' <summary>
''' Same members and rules as SeasonMatchReport, used for quarter three.
''' </summary>
Public Class SeasonQ3Report

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal, so set values are rounded
    ''' to whole numbers.
    ''' </summary>
    Private _rotationsAverage As Integer
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    Public ReadOnly Property Blank() As String
        Get
            Return ""
        End Get
    End Property

    Sub New()

    End Sub

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property
    Public Property RoundNumber() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public ReadOnly Property RoundName() As String
        Get
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    ''' <summary>
    ''' Won is tested before Lost, and anything matching neither name reads as Draw.
    ''' </summary>
    Public Property Result() As String
        Get
            If _result = _team Then
                Return "Won"
            ElseIf _result = _opposition Then
                Return "Lost"
            Else
                Return "Draw"
            End If
        End Get
        Set(ByVal value As String)
            _result = value
        End Set
    End Property
    Public ReadOnly Property ResultBackColour() As String
        Get
            Select Case Result
                Case "Won"
                    Return "LightGreen"
                Case "Lost"
                    Return "LightCoral"
                Case "Draw"
                    Return "LemonChiffon"
                Case Else
                    Return "White"
            End Select
        End Get
    End Property
    Public Property ResultTotal() As String
        Get
            Return _resultTotal
        End Get
        Set(ByVal value As String)
            _resultTotal = value
        End Set
    End Property
    Public Property Score() As Integer
        Get
            Return _score
        End Get
        Set(ByVal value As Integer)
            _score = value
        End Set
    End Property
    Public Property ScoreTotal() As Integer
        Get
            Return _scoreTotal
        End Get
        Set(ByVal value As Integer)
            _scoreTotal = value
        End Set
    End Property
    Public Property Rotations() As Integer
        Get
            Return _rotations
        End Get
        Set(ByVal value As Integer)
            _rotations = value
        End Set
    End Property
    Public Property RotationsAverage() As Decimal
        Get
            Return _rotationsAverage
        End Get
        Set(ByVal value As Decimal)
            _rotationsAverage = value
        End Set
    End Property
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property
    Public Property TimeAverage() As String
        Get
            Return CalcMinutes(_timeAverage, False)
        End Get
        Set(ByVal value As String)
            _timeAverage = value
        End Set
    End Property
    Public Property Speed() As String
        Get
            Return _speed
        End Get
        Set(ByVal value As String)
            _speed = value
        End Set
    End Property
    Public Property SpeedAverage() As String
        Get
            Return _speedAverage
        End Get
        Set(ByVal value As String)
            _speedAverage = value
        End Set
    End Property
    Public ReadOnly Property Rate() As String
        Get
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class

''' <summary>
''' Same members and rules as SeasonMatchReport, used for quarter four.
''' </summary>
Public Class SeasonQ4Report

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal, so set values are rounded
    ''' to whole numbers.
    ''' </summary>
    Private _rotationsAverage As Integer
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    Public ReadOnly Property Blank() As String
        Get
            Return ""
        End Get
    End Property

    Sub New()

    End Sub

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property
    Public Property RoundNumber() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property
    Public ReadOnly Property RoundName() As String
        Get
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    ''' <summary>
    ''' Won is tested before Lost, and anything matching neither name reads as Draw.
    ''' </summary>
    Public Property Result() As String
        Get
            If _result = _team Then
                Return "Won"
            ElseIf _result = _opposition Then
                Return "Lost"
            Else
                Return "Draw"
            End If
        End Get
        Set(ByVal value As String)
            _result = value
        End Set
    End Property
    Public ReadOnly Property ResultBackColour() As String
        Get
            Select Case Result
                Case "Won"
                    Return "LightGreen"
                Case "Lost"
                    Return "LightCoral"
                Case "Draw"
                    Return "LemonChiffon"
                Case Else
                    Return "White"
            End Select
        End Get
    End Property
    Public Property ResultTotal() As String
        Get
            Return _resultTotal
        End Get
        Set(ByVal value As String)
            _resultTotal = value
        End Set
    End Property
    Public Property Score() As Integer
        Get
            Return _score
        End Get
        Set(ByVal value As Integer)
            _score = value
        End Set
    End Property
    Public Property ScoreTotal() As Integer
        Get
            Return _scoreTotal
        End Get
        Set(ByVal value As Integer)
            _scoreTotal = value
        End Set
    End Property
    Public Property Rotations() As Integer
        Get
            Return _rotations
        End Get
        Set(ByVal value As Integer)
            _rotations = value
        End Set
    End Property
    Public Property RotationsAverage() As Decimal
        Get
            Return _rotationsAverage
        End Get
        Set(ByVal value As Decimal)
            _rotationsAverage = value
        End Set
    End Property
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property
    Public Property TimeAverage() As String
        Get
            Return CalcMinutes(_timeAverage, False)
        End Get
        Set(ByVal value As String)
            _timeAverage = value
        End Set
    End Property
    Public Property Speed() As String
        Get
            Return _speed
        End Get
        Set(ByVal value As String)
            _speed = value
        End Set
    End Property
    Public Property SpeedAverage() As String
        Get
            Return _speedAverage
        End Get
        Set(ByVal value As String)
            _speedAverage = value
        End Set
    End Property
    Public ReadOnly Property Rate() As String
        Get
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class
