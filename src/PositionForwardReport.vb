' Builds one player's row of a quarter-by-quarter report on time and rotations at the Forward
' position. The constructor copies quarter lengths, team rotations, and the player's field time,
' forward time, rotations and starting-bench flags into four-slot arrays, with slot 0 holding
' quarter 1, and it fixes every colour. The properties only format those snapshots through
' CalcMinutes and CalcPercent, so later changes to the match objects do not reach an existing row.
' With rightToLeft set, each Qn property reads quarter 5 - n, so the columns run Q4 to Q1, while
' the Match properties add all four slots.
Imports FTLibrary

Public Class PositionForwardReport

    ''' <summary>
    ''' Key passed to Position(...) for every quarter, so each position time and position rotation
    ''' count held here is the Forward part of the player's totals.
    ''' </summary>
    Private Const Position As String = "Forward"

    Private _rightToLeft As Boolean
    Private _number As String
    Private _name As String
    Private _backColour As String
    Private _foreColour As String
    ''' <summary>
    ''' A bound of 3 gives four slots, and the index is the quarter number minus 1. _time holds each
    ''' quarter's length and _rotations the chosen team's rotation count for it.
    ''' </summary>
    Private _time(3), _rotations(3) As Integer
    ''' <summary>
    ''' Field time comes from player.Quarter(n).Time and position time from its Forward entry;
    ''' CalcMinutes splits both by 60 into minutes and seconds.
    ''' </summary>
    Private _playerFieldTime(3), _playerPositionTime(3) As Integer
    ''' <summary>
    ''' Every slot gets the same fixed colour in the constructor and nothing here changes it, so the
    ''' four per-quarter colour getters return equal values.
    ''' </summary>
    Private _playerFieldBackColour(3), _playerPercentBackColour(3) As String
    Private _playerRotations(3), _playerPositionRotations(3) As Integer
    ''' <summary>
    ''' Stays False unless the player's MatchID appears in that quarter's StartingBench list.
    ''' </summary>
    Private _playerStartBench(3) As Boolean
    Private _matchPlayerFieldBackColour, _matchPlayerPercentBackColour As String

#Region "Constructor"

    ''' <summary>
    ''' Reads everything up front. teamType selects the rotation source only for "Home" or "Away";
    ''' any other text leaves every _rotations slot at 0 and is still passed to match.Team for the
    ''' bench lookup.
    ''' </summary>
    Public Sub New(ByVal match As Match, ByVal player As MatchPlayer, ByVal teamType As String, ByVal rightToLeft As Boolean, ByVal showAlerts As Boolean)
        _rightToLeft = rightToLeft
        _number = player.Number
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _foreColour = "Black"
        ' A status outside these four cases leaves _backColour as Nothing with a Black foreground.
        ' Permanent and Retired switch the text to White on their darker backgrounds.
        Select Case player.InjuryStatus
            Case InjuryStatus.No
                _backColour = "AliceBlue"
            Case InjuryStatus.Temporary
                _backColour = "Yellow"
            Case InjuryStatus.Permanent
                _backColour = "#d21e1e"
                _foreColour = "White"
            Case InjuryStatus.Retired
                _backColour = "MidnightBlue"
                _foreColour = "White"
        End Select
        ' The match and player objects take quarter numbers 1 to 4, while the arrays are indexed
        ' from 0, which is why every store uses index - 1.
        For index As Integer = 1 To 4
            _time(index - 1) = match.Quarter(index).Time
            Select Case teamType
                Case "Home"
                    ' Rotations come from the team named by teamType, so home and away rows of the
                    ' same match read different counts.
                    _rotations(index - 1) = match.HomeTeam.Quarter(index).Rotations
                Case "Away"
                    _rotations(index - 1) = match.AwayTeam.Quarter(index).Rotations
            End Select
            _playerFieldTime(index - 1) = player.Quarter(index).Time
            _playerPositionTime(index - 1) = player.Quarter(index).Position(Position).Time
            _playerRotations(index - 1) = player.Quarter(index).Rotations
            _playerPositionRotations(index - 1) = player.Quarter(index).Position(Position).Rotations
            _playerFieldBackColour(index - 1) = "Transparent"
            _playerPercentBackColour(index - 1) = "AntiqueWhite"
            ' Membership test by MatchID. Exit For stops at the first hit, and an empty or
            ' non-matching list leaves the flag False.
            For Each p As MatchPlayerExtended In match.Team(teamType).Quarter(index).StartingBench
                If p.MatchID = player.MatchID Then
                    _playerStartBench(index - 1) = True
                    Exit For
                End If
            Next
        Next
        ' The match-total cells get their own fixed colours, separate from the per-quarter percent
        ' colour.
        _matchPlayerFieldBackColour = "Transparent"
        _matchPlayerPercentBackColour = "LemonChiffon"
    End Sub

#End Region

#Region "Match Player Fields"

    Public ReadOnly Property Number() As String
        Get
            Return _number
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property BackColour() As String
        Get
            Return _backColour
        End Get
    End Property

    Public ReadOnly Property ForeColour() As String
        Get
            Return _foreColour
        End Get
    End Property

#End Region

#Region "Quarter 1 Fields"

    ''' <summary>
    ''' Heading of the first column. Left-to-right it is Q1; right-to-left the order flips to Q4,
    ''' matching the slot 3 that every other Q1 property reads in that case.
    ''' </summary>
    Public ReadOnly Property Q1Heading() As String
        Get
            If _rightToLeft Then
                Return "Q4"
            Else
                Return "Q1"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Quarter length with padded minutes: 900 becomes "15:00" and 45 becomes "00:45".
    ''' </summary>
    Public ReadOnly Property Q1Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(3), True)
            Else
                Return CalcMinutes(_time(0), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the Integer through a String property by implicit conversion, so 3 shows as "3"; a
    ''' count of 0 or less shows as an empty cell rather than "0".
    ''' </summary>
    Public ReadOnly Property Q1Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(3) > 0 Then
                    Return _rotations(3)
                End If
            Else
                If _rotations(0) > 0 Then
                    Return _rotations(0)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Shows "forward (field)": forward 300 and field 720 give "05:00 (12:00)". The cell stays
    ''' blank whenever the player had no Forward time, even if they had field time that quarter.
    ''' </summary>
    Public ReadOnly Property Q1PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(3), True), CalcMinutes(_playerFieldTime(3), True))
                End If
            Else
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(0), True), CalcMinutes(_playerFieldTime(0), True))
                End If
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Every slot holds the same colour, but the read is still mirrored so it follows the same slot
    ''' choice as the data getters.
    ''' </summary>
    Public ReadOnly Property Q1PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(3)
            Else
                Return _playerFieldBackColour(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The first figure is the Forward share of the player's field time and the second is the field
    ''' share of the quarter. Forward 300, field 720 and quarter 900 give 300/720 as "42%" and
    ''' 720/900 as "80%", so the cell reads "42% (80%)". It is blank when there is no Forward time.
    ''' </summary>
    Public ReadOnly Property Q1PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(3), _playerFieldTime(3), True), CalcPercent(_playerFieldTime(3), _time(3), True))
                End If
            Else
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(0), _playerFieldTime(0), True), CalcPercent(_playerFieldTime(0), _time(0), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q1PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(3)
            Else
                Return _playerPercentBackColour(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats "forward rotations (all rotations)" and appends "*" if the player started the
    ''' quarter on the bench, so 2 and 3 with a bench start give "2 (3)*". With no rotations a bench
    ''' starter shows just "*", and anyone else gets an empty cell.
    ''' </summary>
    Public ReadOnly Property Q1PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(3) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(3), _
                                         _playerRotations(3), _
                                         If(_playerStartBench(3), "*", ""))
                Else
                    If _playerStartBench(3) Then
                        Return "*"
                    End If
                End If
            Else
                If _playerRotations(0) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(0), _
                                         _playerRotations(0), _
                                         If(_playerStartBench(0), "*", ""))
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    End If
                End If
            End If
            Return ""
        End Get
    End Property

#End Region

#Region "Quarter 2 Fields"

    ''' <summary>
    ''' Second column, mirrored to Q3 when right-to-left; every Q2 property reads slot 2 in that
    ''' case and slot 1 otherwise.
    ''' </summary>
    Public ReadOnly Property Q2Heading() As String
        Get
            If _rightToLeft Then
                Return "Q3"
            Else
                Return "Q2"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same padded quarter length as Q1Time, taken from slot 1 or 2.
    ''' </summary>
    Public ReadOnly Property Q2Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(2), True)
            Else
                Return CalcMinutes(_time(1), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q2Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(2) > 0 Then
                    Return _rotations(2)
                End If
            Else
                If _rotations(1) > 0 Then
                    Return _rotations(1)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Same "forward (field)" format and blank rule as Q1PlayerFieldTime, on slot 1 or 2.
    ''' </summary>
    Public ReadOnly Property Q2PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(2), True), CalcMinutes(_playerFieldTime(2), True))
                End If
            Else
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(1), True), CalcMinutes(_playerFieldTime(1), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q2PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(2)
            Else
                Return _playerFieldBackColour(1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same split as Q1PlayerPercent: the Forward share of field time, then the field share of the
    ''' quarter length.
    ''' </summary>
    Public ReadOnly Property Q2PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(2), _playerFieldTime(2), True), CalcPercent(_playerFieldTime(2), _time(2), True))
                End If
            Else
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(1), _playerFieldTime(1), True), CalcPercent(_playerFieldTime(1), _time(1), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q2PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(2)
            Else
                Return _playerPercentBackColour(1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same marker rules as Q1PlayerRotations: the Forward count is printed first, the
    ''' whole-quarter count goes in brackets, and "*" marks a bench start.
    ''' </summary>
    Public ReadOnly Property Q2PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(2) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(2), _
                                         _playerRotations(2), _
                                         If(_playerStartBench(2), "*", ""))
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    End If
                End If
            Else
                If _playerRotations(1) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(1), _
                                         _playerRotations(1), _
                                         If(_playerStartBench(1), "*", ""))
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    End If
                End If
            End If
            Return ""
        End Get
    End Property

#End Region

#Region "Quarter 3 Fields"

    ''' <summary>
    ''' Third column, mirrored to Q2: right-to-left reads slot 1, otherwise slot 2.
    ''' </summary>
    Public ReadOnly Property Q3Heading() As String
        Get
            If _rightToLeft Then
                Return "Q2"
            Else
                Return "Q3"
            End If
        End Get
    End Property

    Public ReadOnly Property Q3Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(1), True)
            Else
                Return CalcMinutes(_time(2), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Blank for a zero count, as in Q1Rotations, so a quarter with no team rotations shows
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property Q3Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(1) > 0 Then
                    Return _rotations(1)
                End If
            Else
                If _rotations(2) > 0 Then
                    Return _rotations(2)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Blank unless the player had Forward time in the chosen quarter.
    ''' </summary>
    Public ReadOnly Property Q3PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(1), True), CalcMinutes(_playerFieldTime(1), True))
                End If
            Else
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(2), True), CalcMinutes(_playerFieldTime(2), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q3PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(1)
            Else
                Return _playerFieldBackColour(2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two ratios as Q1PlayerPercent, so a player with 450 Forward out of 450 field
    ''' time in a 900 quarter shows "100% (50%)".
    ''' </summary>
    Public ReadOnly Property Q3PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(1), _playerFieldTime(1), True), CalcPercent(_playerFieldTime(1), _time(1), True))
                End If
            Else
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(2), _playerFieldTime(2), True), CalcPercent(_playerFieldTime(2), _time(2), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q3PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(1)
            Else
                Return _playerPercentBackColour(2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A bench starter with no rotations in the chosen quarter shows only "*".
    ''' </summary>
    Public ReadOnly Property Q3PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(1) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(1), _
                                         _playerRotations(1), _
                                         If(_playerStartBench(1), "*", ""))
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    End If
                End If
            Else
                If _playerRotations(2) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(2), _
                                         _playerRotations(2), _
                                         If(_playerStartBench(2), "*", ""))
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    End If
                End If
            End If
            Return ""
        End Get
    End Property

#End Region

#Region "Quarter 4 Fields"

    ''' <summary>
    ''' Last column. Right-to-left it shows Q1 and reads slot 0, so quarter 1 ends up at the far
    ''' edge.
    ''' </summary>
    Public ReadOnly Property Q4Heading() As String
        Get
            If _rightToLeft Then
                Return "Q1"
            Else
                Return "Q4"
            End If
        End Get
    End Property

    Public ReadOnly Property Q4Time() As String
        Get
            If _rightToLeft Then
                ' Right-to-left this cell holds quarter 1's length, for example "15:00" for 900.
                Return CalcMinutes(_time(0), True)
            Else
                Return CalcMinutes(_time(3), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q4Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(0) > 0 Then
                    Return _rotations(0)
                End If
            Else
                If _rotations(3) > 0 Then
                    Return _rotations(3)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Reads slot 0 when mirrored, so the first quarter's forward and field times land in the last
    ''' column.
    ''' </summary>
    Public ReadOnly Property Q4PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(0), True), CalcMinutes(_playerFieldTime(0), True))
                End If
            Else
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(3), True), CalcMinutes(_playerFieldTime(3), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q4PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(0)
            Else
                Return _playerFieldBackColour(3)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same ratios as the other quarter percent cells, applied to slot 0 or 3.
    ''' </summary>
    Public ReadOnly Property Q4PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(0), _playerFieldTime(0), True), CalcPercent(_playerFieldTime(0), _time(0), True))
                End If
            Else
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(3), _playerFieldTime(3), True), CalcPercent(_playerFieldTime(3), _time(3), True))
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Q4PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(0)
            Else
                Return _playerPercentBackColour(3)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same marker rules as the other quarter rotation cells, applied to slot 0 or 3.
    ''' </summary>
    Public ReadOnly Property Q4PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(0) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(0), _
                                         _playerRotations(0), _
                                         If(_playerStartBench(0), "*", ""))
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    End If
                End If
            Else
                If _playerRotations(3) > 0 Then
                    Return String.Format("{0} ({1}){2}", _
                                         _playerPositionRotations(3), _
                                         _playerRotations(3), _
                                         If(_playerStartBench(3), "*", ""))
                Else
                    If _playerStartBench(3) Then
                        Return "*"
                    End If
                End If
            End If
            Return ""
        End Get
    End Property

#End Region

#Region "Match Position Fields"

    ''' <summary>
    ''' Adds all four quarter lengths whatever the direction and prints the minutes unpadded: four
    ''' quarters of 900 give 3600, shown as "60:00".
    ''' </summary>
    Public ReadOnly Property MatchTime() As String
        Get
            Return CalcMinutes(_time.Sum, False)
        End Get
    End Property

    ''' <summary>
    ''' Plain Integer total of the team's rotations; unlike the quarter cells, 0 is shown rather
    ''' than blanked.
    ''' </summary>
    Public ReadOnly Property MatchRotations() As Integer
        Get
            Return _rotations.Sum
        End Get
    End Property

#End Region

#Region "Match Player Position Fields"

    ''' <summary>
    ''' Unlike the quarter cells this is never blanked: a player with no time gives "00:00 (00:00)",
    ''' and totals of 100 minutes or more keep every digit.
    ''' </summary>
    Public ReadOnly Property MatchPlayerFieldTime() As String
        Get
            Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime.Sum, True), CalcMinutes(_playerFieldTime.Sum, True))
        End Get
    End Property

    Public ReadOnly Property MatchPlayerFieldBackColour() As String
        Get
            Return _matchPlayerFieldBackColour
        End Get
    End Property

    ''' <summary>
    ''' Both parts pass excludeZero, so zero Forward time blanks the first figure but keeps the
    ''' bracket. With no Forward time and field time of 1800 out of 3600, the cell reads " (50%)".
    ''' </summary>
    Public ReadOnly Property MatchPlayerPercent() As String
        Get
            Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime.Sum, _playerFieldTime.Sum, True), CalcPercent(_playerFieldTime.Sum, _time.Sum, True))
        End Get
    End Property

    Public ReadOnly Property MatchPlayerPercentBackColour() As String
        Get
            Return _matchPlayerPercentBackColour
        End Get
    End Property

    ''' <summary>
    ''' Always filled, for example "0 (0)", and carries no bench marker, since bench starts are
    ''' shown only per quarter.
    ''' </summary>
    Public ReadOnly Property MatchPlayerRotations() As String
        Get
            Return String.Format("{0} ({1})", _playerPositionRotations.Sum, _playerRotations.Sum)
        End Get
    End Property

#End Region

End Class
