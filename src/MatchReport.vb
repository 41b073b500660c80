Imports FTLibrary

''' <summary>
''' One report row per player for a match. It holds per-quarter field, bench, percent and rotation
''' values, match totals, and a display colour for each. Times and counts are copied in the
''' constructor, so later changes to the match or player do not show here.
''' </summary>
Public Class MatchReport
    ''' <summary>
    ''' Read only by the Q* getters to pick which array index each column shows; the arrays
    ''' themselves are always filled in match order, with index 0 holding quarter 1.
    ''' </summary>
    Private ReadOnly _rightToLeft As Boolean
    ''' <summary>
    ''' Copied from player.Number when the row is built and returned unchanged by Number.
    ''' </summary>
    Private ReadOnly _number As String
    Private ReadOnly _name As String
    ''' <summary>
    ''' Holds a colour name or a hex code as text, or Nothing when the injury status matches none of
    ''' the Select Case branches in the constructor.
    ''' </summary>
    Private ReadOnly _backColour As String
    ''' <summary>
    ''' Starts as Black in the constructor and is changed to White only by the Permanent and Retired
    ''' branches.
    ''' </summary>
    Private ReadOnly _foreColour As String

    ''' <summary>
    ''' Each array has four entries: index 0 to 3 hold quarters 1 to 4.
    ''' </summary>
    Private _time(3) As Integer
    ''' <summary>
    ''' Rotation counts of the team chosen by teamType, not of this player; the Q*Rotations and
    ''' MatchRotations properties read them.
    ''' </summary>
    Private _rotations(3) As Integer
    ''' <summary>
    ''' Player time on the field for each quarter, in the same units as _time; bench time is never
    ''' stored and is derived from these two arrays when it is read.
    ''' </summary>
    Private _playerFieldTime(3) As Integer
    ''' <summary>
    ''' Colours are decided once in the constructor; showAlerts is not kept, so a getter cannot
    ''' re-evaluate them.
    ''' </summary>
    Private _playerFieldBackColour(3) As String
    Private _playerPercentBackColour(3) As String
    ''' <summary>
    ''' Player rotation counts per quarter, shown by the Q*PlayerRotations properties with a star
    ''' appended when the matching _playerStartBench entry is True.
    ''' </summary>
    Private _playerRotations(3) As Integer
    ''' <summary>
    ''' New Boolean entries start False, and only the starting-bench loop in the constructor sets
    ''' any of them to True.
    ''' </summary>
    Private _playerStartBench(3) As Boolean

    ''' <summary>
    ''' Whole-match colours that pair with MatchPlayerFieldTime and MatchPlayerPercent; they are set
    ''' after the quarter loop and have no per-quarter array.
    ''' </summary>
    Private _matchPlayerFieldBackColour As String
    Private _matchPlayerPercentBackColour As String

    ''' <summary>
    ''' teamType chooses whose rotations and starting bench are read. When showAlerts is False,
    ''' every time and percent colour falls back to its neutral value.
    ''' </summary>
    Public Sub New( _
            ByVal match As Match, ByVal player As MatchPlayer, _
            ByVal teamType As String, ByVal rightToLeft As Boolean, _
            ByVal showAlerts As Boolean)

        ' Only stored here; no values are reordered in the constructor, and the mirroring happens
        ' in each getter.
        _rightToLeft = rightToLeft

        _number = player.Number
        ' A player with last name Last and first name First gives "Last, First".
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        ' Set before the Select Case so every status that does not switch it to White keeps Black
        ' text.
        _foreColour = "Black"
        ' A status outside these four cases leaves BackColour as Nothing, while ForeColour stays
        ' Black.
        Select Case player.InjuryStatus
            ' Each branch sets the row background; only Permanent and Retired also replace the
            ' Black text colour.
            Case FTLibrary.Enums.InjuryStatus.No
                _backColour = "AliceBlue"
            Case FTLibrary.Enums.InjuryStatus.Temporary
                _backColour = "Yellow"
            Case FTLibrary.Enums.InjuryStatus.Permanent
                _backColour = "#d21e1e"
                _foreColour = "White"
            Case FTLibrary.Enums.InjuryStatus.Retired
                _backColour = "MidnightBlue"
                _foreColour = "White"
        End Select
        ' The match, team and player Quarter accessors take 1 to 4, while the arrays take 0 to 3,
        ' so each store uses i - 1; quarter 3, for example, goes to index 2.
        For i = 1 To 4
            ' The quarter length is copied now, so later edits to the match do not change the
            ' row's times, bench times or percents.
            _time(i - 1) = match.Quarter(i).Time

            ' A teamType other than "Home" or "Away" leaves the team rotation count at zero, which
            ' the Q*Rotations columns show as blank.
            Select Case teamType
                ' Only the exact strings "Home" and "Away" select a team here.
                Case "Home"
                    _rotations(i - 1) = match.HomeTeam.Quarter(i).Rotations
                Case "Away"
                    _rotations(i - 1) = match.AwayTeam.Quarter(i).Rotations
            End Select

            ' Read twice below: stored here, and passed again to the minutes and percent checks.
            _playerFieldTime(i - 1) = player.Quarter(i).Time
            ' Copied for the player rotation columns; the team count from the Select Case above is
            ' kept separately in _rotations.
            _playerRotations(i - 1) = player.Quarter(i).Rotations

            ' And evaluates both sides, so the settings check still runs when showAlerts is False.
            ' Alert is tested before warning, so a time that meets both shows Red.
            If player.Settings.Quarter(i).IsMinutesAlert(player.Quarter(i).Time) And showAlerts Then
                _playerFieldBackColour(i - 1) = "Red"
            ElseIf player.Settings.Quarter(i).IsMinutesWarning(player.Quarter(i).Time) And showAlerts Then
                _playerFieldBackColour(i - 1) = "Yellow"
            Else
                ' Transparent is the neutral field colour, while the percent cells fall back to
                ' AntiqueWhite per quarter and LemonChiffon for the match.
                _playerFieldBackColour(i - 1) = "Transparent"
            End If

            ' The percent goes through CInt before the threshold test, so the test sees a whole
            ' number. CInt rounds halves to even, for example 62.5 becomes 62.
            If player.Settings.Quarter(i).IsPercentAlert(CInt(CalcPercent(player.Quarter(i).Time, match.Quarter(i).Time, False))) And showAlerts Then
                ' CalcPercent is called again in the ElseIf with the same arguments, so the alert
                ' test and the warning test see the same whole-number percent.
                _playerPercentBackColour(i - 1) = "Red"
            ElseIf player.Settings.Quarter(i).IsPercentWarning(CInt(CalcPercent(player.Quarter(i).Time, match.Quarter(i).Time, False))) And showAlerts Then
                _playerPercentBackColour(i - 1) = "Yellow"
            Else
                ' AntiqueWhite is used both when no threshold is met and whenever showAlerts is
                ' False.
                _playerPercentBackColour(i - 1) = "AntiqueWhite"
            End If

            ' Marks the quarter when this player's MatchID is in the team's starting bench. Exit
            ' For stops at the first match, so repeated entries change nothing.
            For Each startingPlayer In match.Team(teamType).Quarter(i).StartingBench
                ' Players are matched by MatchID, so the entry does not need to be this same
                ' MatchPlayer object.
                If startingPlayer.MatchID = player.MatchID Then
                    _playerStartBench(i - 1) = True
                    Exit For
                End If
            Next

        Next

        ' Match-level colours use the player's whole-match settings and the summed times, not the
        ' per-quarter settings.
        If player.Settings.IsMinutesAlert(player.MatchTime) And showAlerts Then
            ' These checks read player.MatchTime and match.MatchTime from the objects, not the
            ' sums of the arrays copied above.
            _matchPlayerFieldBackColour = "Red"
        ElseIf player.Settings.IsMinutesWarning(player.MatchTime) And showAlerts Then
            _matchPlayerFieldBackColour = "Yellow"
        Else
            _matchPlayerFieldBackColour = "Transparent"
        End If
        ' As in the quarter loop, the percent is computed with False and converted by CInt before
        ' each threshold test.
        If player.Settings.IsPercentAlert(CInt(CalcPercent(player.MatchTime, match.MatchTime, False))) And showAlerts Then
            _matchPlayerPercentBackColour = "Red"
        ElseIf player.Settings.IsPercentWarning(CInt(CalcPercent(player.MatchTime, match.MatchTime, False))) And showAlerts Then
            _matchPlayerPercentBackColour = "Yellow"
        Else
            ' LemonChiffon, not AntiqueWhite, is the neutral match percent colour, so the total
            ' cell can be coloured differently from the quarter cells.
            _matchPlayerPercentBackColour = "LemonChiffon"
        End If
    End Sub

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

    ''' <summary>
    ''' Returns the colour set in the constructor; it stays Nothing for a status outside the four
    ''' handled cases.
    ''' </summary>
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
    ''' With _rightToLeft the columns are mirrored: Q1 shows quarter 4, Q2 shows 3, Q3 shows 2 and
    ''' Q4 shows 1. Headings and every Q* property use this same mapping, so they have to change
    ''' together.
    ''' </summary>
    Public ReadOnly Property Q1Heading() As String
        Get
            If Not _rightToLeft Then
                Return "Q1"
            Else
                Return "Q4"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes True to CalcMinutes, as every per-quarter time does, while the match totals pass
    ''' False.
    ''' </summary>
    Public ReadOnly Property Q1Time() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(0), True)
            Else
                Return CalcMinutes(_time(3), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A count of zero or less shows as blank. Otherwise the Integer is returned in its string
    ''' form.
    ''' </summary>
    Public ReadOnly Property Q1Rotations() As String
        Get
            If Not _rightToLeft Then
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
    ''' Reads index 0, or index 3 when mirrored, matching Q1Time, so the player's time sits under
    ''' the right quarter length.
    ''' </summary>
    Public ReadOnly Property Q1PlayerFieldTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_playerFieldTime(0), True)
            Else
                Return CalcMinutes(_playerFieldTime(3), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only picks the precomputed colour at the mirrored index; no threshold is tested on read.
    ''' </summary>
    Public ReadOnly Property Q1PlayerFieldBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerFieldBackColour(0)
            Else
                Return _playerFieldBackColour(3)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Bench time is quarter time minus field time, before formatting. For example, 600 and 420
    ''' give 180. A field time above the quarter time gives a negative value.
    ''' </summary>
    Public ReadOnly Property Q1PlayerBenchTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(0) - _playerFieldTime(0), True)
            Else
                Return CalcMinutes(_time(3) - _playerFieldTime(3), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Calls CalcPercent with True on read, while the colour test in the constructor used False and
    ''' CInt, so the shown text and the cell colour come from separate calls.
    ''' </summary>
    Public ReadOnly Property Q1PlayerPercent() As String
        Get
            If Not _rightToLeft Then
                Return CalcPercent(_playerFieldTime(0), _time(0), True)
            Else
                Return CalcPercent(_playerFieldTime(3), _time(3), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same index choice as Q1PlayerPercent, so the colour stays with its value when the
    ''' columns are mirrored.
    ''' </summary>
    Public ReadOnly Property Q1PlayerPercentBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerPercentBackColour(0)
            Else
                Return _playerPercentBackColour(3)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A star marks a start on the bench. Three rotations with a bench start give "3*", no
    ''' rotations with a bench start give "*", and neither gives blank.
    ''' </summary>
    Public ReadOnly Property Q1PlayerRotations() As String
        Get
            If Not _rightToLeft Then
                If _playerRotations(0) > 0 Then
                    If _playerStartBench(0) Then
                        Return _playerRotations(0) & "*"
                    Else
                        Return _playerRotations(0)
                    End If
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            Else
                If _playerRotations(3) > 0 Then
                    If _playerStartBench(3) Then
                        Return _playerRotations(3) & "*"
                    Else
                        Return _playerRotations(3)
                    End If
                Else
                    If _playerStartBench(3) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same mirrored mapping as Q1Heading: quarter 2 normally, quarter 3 right to left.
    ''' </summary>
    Public ReadOnly Property Q2Heading() As String
        Get
            If Not _rightToLeft Then
                Return "Q2"
            Else
                Return "Q3"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads index 1 normally and index 2 when mirrored, matching Q2Heading.
    ''' </summary>
    Public ReadOnly Property Q2Time() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(1), True)
            Else
                Return CalcMinutes(_time(2), True)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same blank-for-zero rule as Q1Rotations, applied to index 1 or, when mirrored, index 2.
    ''' </summary>
    Public ReadOnly Property Q2Rotations() As String
        Get
            If Not _rightToLeft Then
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

    Public ReadOnly Property Q2PlayerFieldTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_playerFieldTime(1), True)
            Else
                Return CalcMinutes(_playerFieldTime(2), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q2PlayerFieldBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerFieldBackColour(1)
            Else
                Return _playerFieldBackColour(2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Quarter length minus field time at the same index, so a quarter of 600 with 600 on the field
    ''' gives 0 before formatting.
    ''' </summary>
    Public ReadOnly Property Q2PlayerBenchTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(1) - _playerFieldTime(1), True)
            Else
                Return CalcMinutes(_time(2) - _playerFieldTime(2), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q2PlayerPercent() As String
        Get
            If Not _rightToLeft Then
                Return CalcPercent(_playerFieldTime(1), _time(1), True)
            Else
                Return CalcPercent(_playerFieldTime(2), _time(2), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q2PlayerPercentBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerPercentBackColour(1)
            Else
                Return _playerPercentBackColour(2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same star rules as Q1PlayerRotations, with index 1 normally and index 2 when mirrored.
    ''' </summary>
    Public ReadOnly Property Q2PlayerRotations() As String
        Get
            If Not _rightToLeft Then
                If _playerRotations(1) > 0 Then
                    If _playerStartBench(1) Then
                        Return _playerRotations(1) & "*"
                    Else
                        Return _playerRotations(1)
                    End If
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            Else
                If _playerRotations(2) > 0 Then
                    If _playerStartBench(2) Then
                        Return _playerRotations(2) & "*"
                    Else
                        Return _playerRotations(2)
                    End If
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Q3Heading() As String
        Get
            If Not _rightToLeft Then
                Return "Q3"
            Else
                Return "Q2"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads index 2 normally and index 1 when mirrored, matching Q3Heading.
    ''' </summary>
    Public ReadOnly Property Q3Time() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(2), True)
            Else
                Return CalcMinutes(_time(1), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q3Rotations() As String
        Get
            If Not _rightToLeft Then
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

    Public ReadOnly Property Q3PlayerFieldTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_playerFieldTime(2), True)
            Else
                Return CalcMinutes(_playerFieldTime(1), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q3PlayerFieldBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerFieldBackColour(2)
            Else
                Return _playerFieldBackColour(1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same subtraction as the other bench columns; changing the index here without changing Q3Time
    ''' and Q3PlayerFieldTime would pair values from different quarters.
    ''' </summary>
    Public ReadOnly Property Q3PlayerBenchTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(2) - _playerFieldTime(2), True)
            Else
                Return CalcMinutes(_time(1) - _playerFieldTime(1), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q3PlayerPercent() As String
        Get
            If Not _rightToLeft Then
                Return CalcPercent(_playerFieldTime(2), _time(2), True)
            Else
                Return CalcPercent(_playerFieldTime(1), _time(1), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q3PlayerPercentBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerPercentBackColour(2)
            Else
                Return _playerPercentBackColour(1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same star rules as Q1PlayerRotations, with index 2 normally and index 1 when mirrored.
    ''' </summary>
    Public ReadOnly Property Q3PlayerRotations() As String
        Get
            If Not _rightToLeft Then
                If _playerRotations(2) > 0 Then
                    If _playerStartBench(2) Then
                        Return _playerRotations(2) & "*"
                    Else
                        Return _playerRotations(2)
                    End If
                Else
                    If _playerStartBench(2) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            Else
                If _playerRotations(1) > 0 Then
                    If _playerStartBench(1) Then
                        Return _playerRotations(1) & "*"
                    Else
                        Return _playerRotations(1)
                    End If
                Else
                    If _playerStartBench(1) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Right to left puts quarter 1 in this last column, completing the reversal that Q1Heading
    ''' starts.
    ''' </summary>
    Public ReadOnly Property Q4Heading() As String
        Get
            If Not _rightToLeft Then
                Return "Q4"
            Else
                Return "Q1"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads index 3 normally and index 0 when mirrored.
    ''' </summary>
    Public ReadOnly Property Q4Time() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(3), True)
            Else
                Return CalcMinutes(_time(0), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q4Rotations() As String
        Get
            If Not _rightToLeft Then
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

    Public ReadOnly Property Q4PlayerFieldTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_playerFieldTime(3), True)
            Else
                Return CalcMinutes(_playerFieldTime(0), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q4PlayerFieldBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerFieldBackColour(3)
            Else
                Return _playerFieldBackColour(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' With the mirror, this column shows the bench time of quarter 1, from index 0 of both arrays.
    ''' </summary>
    Public ReadOnly Property Q4PlayerBenchTime() As String
        Get
            If Not _rightToLeft Then
                Return CalcMinutes(_time(3) - _playerFieldTime(3), True)
            Else
                Return CalcMinutes(_time(0) - _playerFieldTime(0), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q4PlayerPercent() As String
        Get
            If Not _rightToLeft Then
                Return CalcPercent(_playerFieldTime(3), _time(3), True)
            Else
                Return CalcPercent(_playerFieldTime(0), _time(0), True)
            End If
        End Get
    End Property

    Public ReadOnly Property Q4PlayerPercentBackColour() As String
        Get
            If Not _rightToLeft Then
                Return _playerPercentBackColour(3)
            Else
                Return _playerPercentBackColour(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same star rules as Q1PlayerRotations, with index 3 normally and index 0 when mirrored.
    ''' </summary>
    Public ReadOnly Property Q4PlayerRotations() As String
        Get
            If Not _rightToLeft Then
                If _playerRotations(3) > 0 Then
                    If _playerStartBench(3) Then
                        Return _playerRotations(3) & "*"
                    Else
                        Return _playerRotations(3)
                    End If
                Else
                    If _playerStartBench(3) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            Else
                If _playerRotations(0) > 0 Then
                    If _playerStartBench(0) Then
                        Return _playerRotations(0) & "*"
                    Else
                        Return _playerRotations(0)
                    End If
                Else
                    If _playerStartBench(0) Then
                        Return "*"
                    Else
                        Return String.Empty
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Totals sum all four quarters, so they do not depend on _rightToLeft.
    ''' </summary>
    Public ReadOnly Property MatchTime() As String
        Get
            Return CalcMinutes(_time.Sum, False)
        End Get
    End Property

    ''' <summary>
    ''' Returned as Integer, so zero shows as 0, whereas the quarter columns show blank for zero.
    ''' </summary>
    Public ReadOnly Property MatchRotations() As Integer
        Get
            Return _rotations.Sum
        End Get
    End Property

    ''' <summary>
    ''' Sums the four copied quarter field times and passes False to CalcMinutes, as MatchTime does.
    ''' </summary>
    Public ReadOnly Property MatchPlayerFieldTime() As String
        Get
            Return CalcMinutes(_playerFieldTime.Sum, False)
        End Get
    End Property

    ''' <summary>
    ''' Returns the whole-match colour set after the quarter loop; it is not derived from the four
    ''' quarter colours.
    ''' </summary>
    Public ReadOnly Property MatchPlayerFieldBackColour() As String
        Get
            Return _matchPlayerFieldBackColour
        End Get
    End Property

    Public ReadOnly Property MatchPlayerBenchTime() As String
        Get
            ' Computed as the difference of the sums. For example, quarters summing to 2400 with
            ' field time summing to 1800 give 600.
            Return CalcMinutes(_time.Sum - _playerFieldTime.Sum, False)
        End Get
    End Property

    ''' <summary>
    ''' Calculated from the summed times, not averaged from the quarter percents. For example, 300
    ''' of 600 and 600 of 600 give 900 of 1200, not the mean of 50 and 100.
    ''' </summary>
    Public ReadOnly Property MatchPlayerPercent() As String
        Get
            ' Passes True like the quarter percent columns, while the constructor passed False
            ' when choosing the colour for this cell.
            Return CalcPercent(_playerFieldTime.Sum, _time.Sum, True)
        End Get
    End Property

    ''' <summary>
    ''' Set from player.Settings at match level, so it can differ from every quarter colour.
    ''' </summary>
    Public ReadOnly Property MatchPlayerPercentBackColour() As String
        Get
            Return _matchPlayerPercentBackColour
        End Get
    End Property

    ''' <summary>
    ''' A plain sum of the player's rotations: bench starts add no star here, and a total of zero is
    ''' returned as 0, not blank.
    ''' </summary>
    Public ReadOnly Property MatchPlayerRotations() As Integer
        Get
            Return _playerRotations.Sum
        End Get
    End Property
End Class
