Imports FTLibrary

''' <summary>
''' One display row for a player in the midfield report. Quarter data is stored in match order, so
''' index i - 1 holds quarter i. The Q1 to Q4 properties are column slots: when _rightToLeft is set
''' they read the arrays in reverse, so the Q1 column shows quarter 4.
''' </summary>
Public Class PositionMidfieldReport

    'CLASS VARIABLES
    Private Const Position As String = "Midfield"

    ''' <summary>
    ''' Set once in the constructor and read by every Qn property. Column n reads array index n - 1
    ''' when it is False and index 4 - n when it is True, so with it set the Q2 column reads index
    ''' 2, which holds quarter 3.
    ''' </summary>
    Private _rightToLeft As Boolean

    ''' <summary>
    ''' Number and name are taken from the MatchPlayer once, in the constructor, and nothing in the
    ''' class reassigns them afterwards.
    ''' </summary>
    Private _number As String
    Private _name As String
    ''' <summary>
    ''' Both row colours are chosen by injury status in the constructor. They are colour names or a
    ''' hex string, and BackColour and ForeColour return them unchanged.
    ''' </summary>
    Private _backColour As String
    Private _foreColour As String

    ''' <summary>
    ''' An upper bound of 3 gives four elements, 0 to 3, one per quarter.
    ''' </summary>
    Private _time(3) As Integer
    ''' <summary>
    ''' Team rotations per quarter, taken from the home or the away team as picked by teamType. It
    ''' uses the same index rule as _time, so index 0 is quarter 1.
    ''' </summary>
    Private _rotations(3) As Integer

    ''' <summary>
    ''' The player's total field time per quarter. It is the bracketed figure in the field time
    ''' column, the divisor of the first percent figure and the dividend of the bracketed one.
    ''' </summary>
    Private _playerFieldTime(3) As Integer
    ''' <summary>
    ''' Midfield time per quarter. A value above zero is what lets both the time and the percent
    ''' column for that quarter show anything.
    ''' </summary>
    Private _playerPositionTime(3) As Integer
    ''' <summary>
    ''' Per-quarter cell colours. They are filled in the constructor and only read by the
    ''' Qn...BackColour properties, which apply the same mirroring as the data.
    ''' </summary>
    Private _playerFieldBackColour(3) As String
    Private _playerPercentBackColour(3) As String
    ''' <summary>
    ''' Field rotations per quarter. A value above zero is what lets the rotation column show
    ''' counts; the midfield count below is never tested.
    ''' </summary>
    Private _playerRotations(3) As Integer
    ''' <summary>
    ''' Midfield rotations per quarter. Because only field rotations gate the column, a player with
    ''' 3 field rotations and none at midfield shows "0 (3)".
    ''' </summary>
    Private _playerPositionRotations(3) As Integer
    ''' <summary>
    ''' Stays False unless the player is found in that quarter's starting bench.
    ''' </summary>
    Private _playerStartBench(3) As Boolean

    ''' <summary>
    ''' Colours for the match total cells. They are set once at the end of the constructor, and no
    ''' mirroring applies to them.
    ''' </summary>
    Private _matchPlayerFieldBackColour As String
    Private _matchPlayerPercentBackColour As String


    'CLASS SUBS & FUNCTIONS
    Public Sub New(ByVal match As Match, ByVal player As MatchPlayer, ByVal teamType As String, ByVal rightToLeft As Boolean, ByVal showAlerts As Boolean)
        ' Only stored here. The constructor always fills the arrays in match order, and the
        ' mirroring is applied only when the getters read them.
        _rightToLeft = rightToLeft

        _number = player.Number
        ' Surname comes first, so LastName "A" and FirstName "B" give "A, B".
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)

        ' Black is the default fore colour. Only the Permanent and Retired cases replace it,
        ' giving White text on their dark backgrounds.
        _foreColour = "Black"
        ' An InjuryStatus outside these four leaves _backColour as Nothing, with a Black fore
        ' colour.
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

        ' i is passed straight to each Quarter(i) call, and each value is stored at slot i - 1. So
        ' quarter 1 fills index 0 and quarter 4 fills index 3; the getters depend on this layout.
        For i = 1 To 4
            ' Quarter length. It is the divisor of the bracketed percent figure, and it is summed
            ' over all four slots for MatchTime and MatchPlayerPercent.
            _time(i - 1) = match.Quarter(i).Time
            ' Any teamType other than "Home" or "Away" leaves the quarter's rotations at 0. The
            ' rotation column is then blank and MatchRotations is 0.
            Select Case teamType
                Case "Home"
                    _rotations(i - 1) = match.HomeTeam.Quarter(i).Rotations
                Case "Away"
                    _rotations(i - 1) = match.AwayTeam.Quarter(i).Rotations
            End Select

            ' Player field time in the quarter. It is read before the position data, but nothing
            ' here relates the two values or checks one against the other.
            _playerFieldTime(i - 1) = player.Quarter(i).Time
            ' The constant Position is the key into the player's per-position data, so every time
            ' and rotation figure in the row is for that one position.
            _playerPositionTime(i - 1) = player.Quarter(i).Position(Position).Time
            ' Field rotations come from the player's quarter; team rotations were taken from the
            ' team above. The two are stored separately and only the team count feeds the Qn
            ' Rotations columns.
            _playerRotations(i - 1) = player.Quarter(i).Rotations
            ' Same Position key as the midfield time, so both midfield figures in the row describe
            ' the same position.
            _playerPositionRotations(i - 1) = player.Quarter(i).Position(Position).Rotations

            ' Every quarter gets the same two colours here, and nothing else in this class changes
            ' them. The colour properties only expose these values to the layout.
            _playerFieldBackColour(i - 1) = "Transparent"
            _playerPercentBackColour(i - 1) = "AntiqueWhite"

            ' Players are matched by MatchID. Exit For stops at the first hit, so a duplicate
            ' entry cannot change the result.
            For Each startingPlayer As MatchPlayerExtended In match.Team(teamType).Quarter(i).StartingBench
                ' The bench list comes from match.Team(teamType), so the same teamType string that
                ' picks home or away rotations also picks which team's bench is searched.
                If startingPlayer.MatchID = player.MatchID Then
                    _playerStartBench(i - 1) = True
                    Exit For
                End If
            Next
        Next i

        ' Match total colours are fixed as well. LemonChiffon sets the total percent cell apart
        ' from the AntiqueWhite used for every quarter cell.
        _matchPlayerFieldBackColour = "Transparent"
        _matchPlayerPercentBackColour = "LemonChiffon"
    End Sub

    'PROPERTY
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

    ''' <summary>
    ''' Every Qn property follows one pattern: test _rightToLeft, then read index 4 - n or index n -
    ''' 1. For Q1 that is index 3 or index 0, so with mirroring the first column shows quarter 4.
    ''' </summary>
    Public ReadOnly Property Q1Heading() As String
        Get
            ' Each heading is mirrored together with its data. This keeps the label on a column in
            ' step with the quarter whose values it shows.
            If _rightToLeft Then
                Return "Q4"
            Else
                Return "Q1"
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no &gt; 0 test here, unlike the player columns, so the quarter length is always
    ''' passed to CalcMinutes, zero included.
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
    ''' The Integer is converted to String when returned. A count of zero or less shows as blank,
    ''' not "0".
    ''' </summary>
    Public ReadOnly Property Q1Rotations() As String
        Get
            If _rightToLeft Then
                ' With mirroring, this column tests and returns index 3, which is quarter 4's team
                ' count.
                If _rotations(3) > 0 Then
                    Return _rotations(3)
                Else
                    Return String.Empty
                End If
            Else
                If _rotations(0) > 0 Then
                    Return _rotations(0)
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows "midfield (field)" time. It is blank when the player had no midfield time in the
    ''' quarter, even if the player spent time elsewhere on the field.
    ''' </summary>
    Public ReadOnly Property Q1PlayerFieldTime() As String
        Get
            ' Both figures come from the same index, so the pair always belongs to one quarter.
            ' For example, 300 midfield and 600 field give CalcMinutes(300) and then
            ' CalcMinutes(600) in brackets.
            If _rightToLeft Then
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(3), True), CalcMinutes(_playerFieldTime(3), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(0), True), CalcMinutes(_playerFieldTime(0), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every slot holds "Transparent" as built, so mirroring changes only which slot is read, not
    ''' the colour returned.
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
    ''' The first figure is midfield time as a share of the player's field time. The bracketed
    ''' figure is field time as a share of quarter time. Example: 300 midfield of 600 field in a 900
    ''' quarter gives 50% and about 67%.
    ''' </summary>
    Public ReadOnly Property Q1PlayerPercent() As String
        Get
            ' Same midfield-time gate as Q1PlayerFieldTime, so the time and percent columns for a
            ' quarter are blank together or filled together.
            If _rightToLeft Then
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(3), _playerFieldTime(3), True), CalcPercent(_playerFieldTime(3), _time(3), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(0), _playerFieldTime(0), True), CalcPercent(_playerFieldTime(0), _time(0), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Q1PlayerPercentBackColour() As String
        Get
            ' Reads index 3 or index 0 like the other Q1 properties, keeping the cell colour on
            ' the same quarter as the percent text.
            If _rightToLeft Then
                Return _playerPercentBackColour(3)
            Else
                Return _playerPercentBackColour(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows "midfield (field)" rotations. A "*" suffix marks a player who started the quarter on
    ''' the bench. A bench starter with no rotations shows only "*".
    ''' </summary>
    Public ReadOnly Property Q1PlayerRotations() As String
        Get
            If _rightToLeft Then
                ' The gate tests field rotations only. With 2 midfield rotations, 5 field
                ' rotations and a bench start, this returns "2 (5)*".
                If _playerRotations(3) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(3), _playerRotations(3), If(_playerStartBench(3), "*", ""))
                Else
                    ' Reached when field rotations are zero or less. The bench marker is still
                    ' returned, so a bench start shows even when no counts do.
                    If _playerStartBench(3) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            Else
                If _playerRotations(0) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(0), _playerRotations(0), If(_playerStartBench(0), "*", ""))
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Q2 swaps with Q3 under mirroring, matching the index 2 that the other Q2 properties read in
    ''' that case.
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
    ''' Reads index 1 normally and index 2 when mirrored; like Q1Time, it has no zero test.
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

    ''' <summary>
    ''' The &gt; 0 test blanks negative counts as well as zero, and a positive count is returned as
    ''' the Integer itself.
    ''' </summary>
    Public ReadOnly Property Q2Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(2) > 0 Then
                    Return _rotations(2)
                Else
                    Return String.Empty
                End If
            Else
                If _rotations(1) > 0 Then
                    Return _rotations(1)
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same gate as the Q1 version, on midfield time at index 2 or index 1.
    ''' </summary>
    Public ReadOnly Property Q2PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(2), True), CalcMinutes(_playerFieldTime(2), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(1), True), CalcMinutes(_playerFieldTime(1), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index 2 when mirrored, index 1 otherwise, the same slots as the Q2 data properties.
    ''' </summary>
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
    ''' Both ratios use one index, so with mirroring the midfield share and the field share are both
    ''' quarter 3's.
    ''' </summary>
    Public ReadOnly Property Q2PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(2), _playerFieldTime(2), True), CalcPercent(_playerFieldTime(2), _time(2), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(1), _playerFieldTime(1), True), CalcPercent(_playerFieldTime(1), _time(1), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same slot choice as Q2PlayerPercent, so the colour stays with its text.
    ''' </summary>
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
    ''' Same rules as Q1PlayerRotations: field rotations gate the counts, and the bench flag adds or
    ''' alone supplies the "*".
    ''' </summary>
    Public ReadOnly Property Q2PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(2) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(2), _playerRotations(2), If(_playerStartBench(2), "*", ""))
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            Else
                If _playerRotations(1) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(1), _playerRotations(1), If(_playerStartBench(1), "*", ""))
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Q3 swaps with Q2 under mirroring. Together with Q1 and Q4, this makes the columns read
    ''' quarters 4, 3, 2, 1 from left to right.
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

    ''' <summary>
    ''' Index 1 when mirrored, index 2 otherwise.
    ''' </summary>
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
    ''' Blank for zero or negative team rotations, as in the other Qn Rotations columns.
    ''' </summary>
    Public ReadOnly Property Q3Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(1) > 0 Then
                    Return _rotations(1)
                Else
                    Return String.Empty
                End If
            Else
                If _rotations(2) > 0 Then
                    Return _rotations(2)
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Midfield time at index 1 or index 2 gates the text; field time at the same index supplies
    ''' the bracketed figure.
    ''' </summary>
    Public ReadOnly Property Q3PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(1), True), CalcMinutes(_playerFieldTime(1), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(2), True), CalcMinutes(_playerFieldTime(2), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same slots as the Q3 data properties.
    ''' </summary>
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
    ''' Gated like Q3PlayerFieldTime, so the two columns agree on blankness.
    ''' </summary>
    Public ReadOnly Property Q3PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(1) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(1), _playerFieldTime(1), True), CalcPercent(_playerFieldTime(1), _time(1), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(2) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(2), _playerFieldTime(2), True), CalcPercent(_playerFieldTime(2), _time(2), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index 1 when mirrored, index 2 otherwise.
    ''' </summary>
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
    ''' Mirrored reads use index 1, quarter 2; otherwise index 2, quarter 3. The bench marker
    ''' follows the same index.
    ''' </summary>
    Public ReadOnly Property Q3PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(1) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(1), _playerRotations(1), If(_playerStartBench(1), "*", ""))
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If

            Else
                If _playerRotations(2) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(2), _playerRotations(2), If(_playerStartBench(2), "*", ""))
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Q4 completes the swap: Q1 and Q4 trade places, as do Q2 and Q3, so reading the mirrored
    ''' columns left to right gives quarters 4, 3, 2 and 1.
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

    ''' <summary>
    ''' With mirroring the last column shows quarter 1's length from index 0.
    ''' </summary>
    Public ReadOnly Property Q4Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(0), True)
            Else
                Return CalcMinutes(_time(3), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index 0 when mirrored, index 3 otherwise.
    ''' </summary>
    Public ReadOnly Property Q4Rotations() As String
        Get
            If _rightToLeft Then
                If _rotations(0) > 0 Then
                    Return _rotations(0)
                Else
                    Return String.Empty
                End If
            Else
                If _rotations(3) > 0 Then
                    Return _rotations(3)
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same midfield-time gate, applied to index 0 or index 3.
    ''' </summary>
    Public ReadOnly Property Q4PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(0), True), CalcMinutes(_playerFieldTime(0), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime(3), True), CalcMinutes(_playerFieldTime(3), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every quarter slot holds the same colour, so this matches the other columns whichever slot
    ''' it reads.
    ''' </summary>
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
    ''' Both ratios are read from the slot chosen by the mirror flag, index 0 or index 3.
    ''' </summary>
    Public ReadOnly Property Q4PlayerPercent() As String
        Get
            If _rightToLeft Then
                If _playerPositionTime(0) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(0), _playerFieldTime(0), True), CalcPercent(_playerFieldTime(0), _time(0), True))
                Else
                    Return ""
                End If
            Else
                If _playerPositionTime(3) > 0 Then
                    Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime(3), _playerFieldTime(3), True), CalcPercent(_playerFieldTime(3), _time(3), True))
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same slot choice as Q4PlayerPercent.
    ''' </summary>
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
    ''' As in the other rotation columns, a bench start with no field rotations gives just "*" and
    ''' no start gives "".
    ''' </summary>
    Public ReadOnly Property Q4PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(0) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(0), _playerRotations(0), If(_playerStartBench(0), "*", ""))
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            Else
                If _playerRotations(3) > 0 Then
                    Return String.Format("{0} ({1}){2}", _playerPositionRotations(3), _playerRotations(3), If(_playerStartBench(3), "*", ""))
                Else
                    If _playerStartBench(3) Then
                        Return "*"
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds all four quarters, including any not yet played.
    ''' </summary>
    Public ReadOnly Property MatchTime() As String
        Get
            ' Every other CalcMinutes call in the class passes True; this total passes False.
            Return CalcMinutes(_time.Sum, False)
        End Get
    End Property

    ''' <summary>
    ''' Returns the plain Integer, so zero shows as 0, unlike the blank quarter columns.
    ''' </summary>
    Public ReadOnly Property MatchRotations() As Integer
        Get
            ' Enumerable.Sum over Integer values uses checked arithmetic, so a total beyond the
            ' Integer range throws OverflowException instead of wrapping.
            Return _rotations.Sum
        End Get
    End Property

    ''' <summary>
    ''' Unlike the quarter columns, the match totals are formatted even when they are zero.
    ''' </summary>
    Public ReadOnly Property MatchPlayerFieldTime() As String
        Get
            ' Totals are summed in storage order, so mirroring has no effect. Midfield times 300,
            ' 0, 200 and 100 give CalcMinutes(600) as the first figure.
            Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime.Sum, True), CalcMinutes(_playerFieldTime.Sum, True))
        End Get
    End Property

    ''' <summary>
    ''' Always "Transparent", as set at the end of the constructor.
    ''' </summary>
    Public ReadOnly Property MatchPlayerFieldBackColour() As String
        Get
            Return _matchPlayerFieldBackColour
        End Get
    End Property

    ''' <summary>
    ''' These are ratios of sums, not averages of quarter shares. For example, 300 of 600 and 200 of
    ''' 200 give 500 of 800, while averaging the two quarter shares would give a higher figure.
    ''' </summary>
    Public ReadOnly Property MatchPlayerPercent() As String
        Get
            ' Same two ratios as the quarter percent columns, computed over the summed quarters.
            Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime.Sum, _playerFieldTime.Sum, True), CalcPercent(_playerFieldTime.Sum, _time.Sum, True))
        End Get
    End Property

    Public ReadOnly Property MatchPlayerPercentBackColour() As String
        Get
            Return _matchPlayerPercentBackColour
        End Get
    End Property

    ''' <summary>
    ''' No bench-start "*" marker is carried to the match total.
    ''' </summary>
    Public ReadOnly Property MatchPlayerRotations() As String
        Get
            ' Per-quarter midfield rotations 2, 0, 1, 0 with field rotations 5, 3, 2, 0 give "3
            ' (10)".
            Return String.Format("{0} ({1})", _playerPositionRotations.Sum, _playerRotations.Sum)
        End Get
    End Property

End Class
