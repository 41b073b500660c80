' Builds one player's row of a detailed match report. The constructor reads the match, the player
' and the team named by teamType once. It fills four-slot arrays indexed by quarter minus one and
' fixes every cell colour up front. The read-only properties then only format those arrays through
' CalcMinutes and CalcPercent. The Q1 to Q4 properties are display columns rather than fixed
' quarters: with rightToLeft set they read the arrays back to front. The match-level properties
' sum the four slots, except the two match colours, which the constructor fixes.
Imports FTLibrary

Public Class DetailedMatchReport

#Region "Declarations"

    ''' <summary>
    ''' Set once by the constructor; every Qn property checks it to choose between slot n-1 and slot
    ''' 4-n.
    ''' </summary>
    Private _rightToLeft As Boolean
    Private _number As String
    Private _name As String
    Private _backColour As String
    Private _foreColour As String
    ''' <summary>
    ''' Each array below has four elements (upper bound 3), slot 0 for quarter 1 through slot 3 for
    ''' quarter 4. _time holds the match's own length of each quarter and is the denominator for the
    ''' player percentages.
    ''' </summary>
    Private _time() As Integer = New Integer(3) {}
    ''' <summary>
    ''' Team rotations per quarter for the side named by teamType; left at zero when teamType is
    ''' neither Home nor Away.
    ''' </summary>
    Private _rotations() As Integer = New Integer(3) {}
    Private _playerFieldTime() As Integer = New Integer(3) {}
    ''' <summary>
    ''' Each quarter's field stints as CalcMinutes strings joined by vbCrLf, one line per stint, so
    ''' one cell can list several stints; empty when the player had none.
    ''' </summary>
    Private _playerFieldLength() As String = New String(3) {}
    ''' <summary>
    ''' Same layout as _playerFieldLength, built from the bench runs.
    ''' </summary>
    Private _playerBenchLength() As String = New String(3) {}
    Private _playerFieldBackColour() As String = New String(3) {}
    Private _playerPercentBackColour() As String = New String(3) {}
    Private _playerRotations() As Integer = New Integer(3) {}
    ''' <summary>
    ''' True when the player is in the team's StartingBench list for that quarter; the rotation
    ''' columns then add an asterisk.
    ''' </summary>
    Private _playerStartBench() As Boolean = New Boolean(3) {}
    ''' <summary>
    ''' Colours for the whole-match minutes and percent cells, decided from the player's match
    ''' totals rather than per quarter.
    ''' </summary>
    Private _matchPlayerFieldBackColour As String
    Private _matchPlayerPercentBackColour As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' teamType selects both the rotations source and match.Team(teamType), so it has to be a key
    ''' that Team accepts. With showAlerts False every cell gets its neutral colour, yet the
    ''' Settings checks still run because And evaluates both sides.
    ''' </summary>
    Public Sub New(ByVal match As Match, ByVal player As MatchPlayer, ByVal teamType As String, ByVal rightToLeft As Boolean, ByVal showAlerts As Boolean)
        _rightToLeft = rightToLeft
        _number = player.Number
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)

        _foreColour = "Black"
        ' An injury status outside these four cases leaves _backColour as Nothing, with
        ' _foreColour still Black.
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

        ' q runs over quarter numbers 1 to 4 as the match and player objects index them, while the
        ' arrays use q - 1.
        For q As Integer = 1 To 4
            _time(q - 1) = match.Quarter(q).Time
            Select Case teamType
                Case "Home"
                    _rotations(q - 1) = match.HomeTeam.Quarter(q).Rotations
                Case "Away"
                    _rotations(q - 1) = match.AwayTeam.Quarter(q).Rotations
            End Select

            _playerFieldTime(q - 1) = player.Quarter(q).Time
            _playerRotations(q - 1) = player.Quarter(q).Rotations

            ' Reset to empty so that the vbCrLf separator test below only fires from the second
            ' stint of this quarter.
            _playerFieldLength(q - 1) = ""
            _playerBenchLength(q - 1) = ""

            ' Walks the segments in order and groups consecutive segments of one kind into runs.
            ' The inner Do loops advance i themselves, so one pass of this For can consume a whole
            ' run. Segment types in neither list start nothing but still close a run.
            For i As Integer = 0 To player.Quarter(q).Timeline.Count - 1
                ' Reassigned from the segment length whenever a run starts, so a value left from
                ' an earlier run never carries over.
                Dim fieldLength, benchLength As Integer
                Select Case player.Quarter(q).Timeline(i).Type
                    ' A field run starts at a Midfield or Attack segment and keeps adding lengths
                    ' while the next segment is Midfield or Attack too. For example,
                    ' StartedOnMidfield 300, SubstitutedBackToAttack 120, then
                    ' SubstitutedBackToBench gives one field stint of CalcMinutes(420), and the
                    ' bench run begins at SubstitutedBackToBench.
                    Case PlayerTimelineType.StartedOnMidfield, PlayerTimelineType.StartedOnAttack, PlayerTimelineType.SubstitutedBackToMidfield, PlayerTimelineType.SubstitutedBackToAttack
                        fieldLength = player.Quarter(q).Timeline(i).Length
                        Do
                            i += 1
                            ' Past the last segment, the run ends with the quarter. Here a run
                            ' totalling zero adds no line, whereas a run closed by another segment
                            ' below is written even at zero. Leaving with i equal to Count lets
                            ' the outer For's increment end the loop.
                            If i > player.Quarter(q).Timeline.Count - 1 Then
                                If fieldLength > 0 Then
                                    If _playerFieldLength(q - 1) <> "" Then
                                        _playerFieldLength(q - 1) &= vbCrLf
                                    End If
                                    _playerFieldLength(q - 1) &= CalcMinutes(fieldLength, False)
                                End If
                                Exit Do
                            End If
                            Select Case player.Quarter(q).Timeline(i).Type
                                Case PlayerTimelineType.StartedOnMidfield, PlayerTimelineType.StartedOnAttack, PlayerTimelineType.SubstitutedBackToMidfield, PlayerTimelineType.SubstitutedBackToAttack
                                    fieldLength += player.Quarter(q).Timeline(i).Length
                                Case Else
                                    If _playerFieldLength(q - 1) <> "" Then
                                        _playerFieldLength(q - 1) &= vbCrLf
                                    End If
                                    _playerFieldLength(q - 1) &= CalcMinutes(fieldLength, False)
                                    fieldLength = 0
                                    ' Step back onto the segment that ended the run, so the outer
                                    ' For's increment lands on it again; without this, a bench run
                                    ' that directly follows a field run would be skipped. Example:
                                    ' for Attack, Bench, Midfield the field run closes at i = 1,
                                    ' steps back to 0, and the For resumes at 1 to start the bench
                                    ' run.
                                    i -= 1
                                    Exit Do
                            End Select
                        Loop
                    ' A bench run starts at a Bench segment and, like the field run, absorbs the
                    ' Bench segments that follow. It closes on any segment outside that list, such
                    ' as a Midfield or Attack one.
                    Case PlayerTimelineType.StartedOnBench, PlayerTimelineType.SubstitutedBackToBench
                        ' Mirrors the field branch but appends to _playerBenchLength.
                        benchLength = player.Quarter(q).Timeline(i).Length
                        Do
                            i += 1
                            If i > player.Quarter(q).Timeline.Count - 1 Then
                                If benchLength > 0 Then
                                    If _playerBenchLength(q - 1) <> "" Then
                                        _playerBenchLength(q - 1) &= vbCrLf
                                    End If
                                    _playerBenchLength(q - 1) &= CalcMinutes(benchLength, False)
                                End If
                                Exit Do
                            End If
                            Select Case player.Quarter(q).Timeline(i).Type
                                Case PlayerTimelineType.StartedOnBench, PlayerTimelineType.SubstitutedBackToBench
                                    benchLength += player.Quarter(q).Timeline(i).Length
                                Case Else
                                    If _playerBenchLength(q - 1) <> "" Then
                                        _playerBenchLength(q - 1) &= vbCrLf
                                    End If
                                    _playerBenchLength(q - 1) &= CalcMinutes(benchLength, False)
                                    benchLength = 0
                                    ' Same step back as in the field branch, so the outer loop
                                    ' reads the Midfield or Attack segment that closed this bench
                                    ' run.
                                    i -= 1
                                    Exit Do
                            End Select
                        Loop
                End Select

                ' Sits inside the timeline loop, so it runs once per segment and keeps setting the
                ' same flag; a quarter with no segments never reaches it and leaves the flag
                ' False.
                For Each startingPlayer As MatchPlayerExtended In match.Team(teamType).Quarter(q).StartingBench
                    If startingPlayer.MatchID = player.MatchID Then
                        _playerStartBench(q - 1) = True
                        Exit For
                    End If
                Next
            Next

            ' Alert is tested before warning, so a time that meets both gets Red. The test uses
            ' the player's quarter Time from the player object, not the summed stint lengths.
            If player.Settings.Quarter(q).IsMinutesAlert(player.Quarter(q).Time) And showAlerts Then
                _playerFieldBackColour(q - 1) = "Red"
            ElseIf player.Settings.Quarter(q).IsMinutesWarning(player.Quarter(q).Time) And showAlerts Then
                _playerFieldBackColour(q - 1) = "Yellow"
            Else
                _playerFieldBackColour(q - 1) = "Transparent"
            End If

            ' Same order as the minutes colours, applied to the player's share of the quarter; the
            ' fallback here is AntiqueWhite rather than Transparent.
            If player.Settings.Quarter(q).IsPercentAlert(CalcPercent(player.Quarter(q).Time, match.Quarter(q).Time, False)) And showAlerts Then
                _playerPercentBackColour(q - 1) = "Red"
            ElseIf player.Settings.Quarter(q).IsPercentWarning(CalcPercent(player.Quarter(q).Time, match.Quarter(q).Time, False)) And showAlerts Then
                _playerPercentBackColour(q - 1) = "Yellow"
            Else
                _playerPercentBackColour(q - 1) = "AntiqueWhite"
            End If
        Next

        ' Uses player.MatchTime and match.MatchTime as those objects report them, while
        ' MatchPlayerFieldTime and MatchPlayerPercent below display sums of the stored arrays.
        If player.Settings.IsMinutesAlert(player.MatchTime) And showAlerts Then
            _matchPlayerFieldBackColour = "Red"
        ElseIf player.Settings.IsMinutesWarning(player.MatchTime) And showAlerts Then
            _matchPlayerFieldBackColour = "Yellow"
        Else
            _matchPlayerFieldBackColour = "Transparent"
        End If

        ' Whole-match percent colour; it falls back to LemonChiffon, unlike the AntiqueWhite of
        ' the quarter cells.
        If player.Settings.IsPercentAlert(CalcPercent(player.MatchTime, match.MatchTime, False)) And showAlerts Then
            _matchPlayerPercentBackColour = "Red"
        ElseIf player.Settings.IsPercentWarning(CalcPercent(player.MatchTime, match.MatchTime, False)) And showAlerts Then
            _matchPlayerPercentBackColour = "Yellow"
        Else
            _matchPlayerPercentBackColour = "LemonChiffon"
        End If
    End Sub

#End Region

#Region "Properties"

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


    'Q1
    Public ReadOnly Property Q1Heading() As String
        Get
            ' With rightToLeft the first column shows quarter 4. The other headings follow the
            ' same mirror, with slot n-1 becoming slot 4-n.
            If _rightToLeft Then
                Return "Q4"
            End If
            Return "Q1"
        End Get
    End Property
    Public ReadOnly Property Q1Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(3), True)
            End If
            Return CalcMinutes(_time(0), True)
        End Get
    End Property
    Public ReadOnly Property Q1Rotations() As String
        Get
            If _rightToLeft Then
                ' Zero rotations gives an empty string; a positive count returns the Integer,
                ' converted to String by the property's return type.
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

    Public ReadOnly Property Q1PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                ' May hold several vbCrLf-separated stints, or be empty.
                Return _playerFieldLength(3)
            End If
            Return _playerFieldLength(0)
        End Get
    End Property
    Public ReadOnly Property Q1PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(3)
            End If
            Return _playerFieldBackColour(0)
        End Get
    End Property
    Public ReadOnly Property Q1PlayerBenchTime() As String
        Get
            If _rightToLeft Then
                Return _playerBenchLength(3)
            End If
            Return _playerBenchLength(0)
        End Get
    End Property
    Public ReadOnly Property Q1PlayerPercent() As String
        Get
            If _rightToLeft Then
                ' Recomputed on each read from the stored times, while the matching colour was
                ' fixed in the constructor.
                Return CalcPercent(_playerFieldTime(3), _time(3), True)
            End If
            Return CalcPercent(_playerFieldTime(0), _time(0), True)
        End Get
    End Property
    Public ReadOnly Property Q1PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(3)
            End If
            Return _playerPercentBackColour(0)
        End Get
    End Property
    Public ReadOnly Property Q1PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(3) > 0 Then
                    ' A bench start adds an asterisk: 3 rotations gives "3*", and zero rotations
                    ' with a bench start gives "*" alone. Zero rotations without a bench start
                    ' gives an empty string.
                    If _playerStartBench(3) Then Return _playerRotations(3) & "*"
                    Return _playerRotations(3)
                End If
                If _playerStartBench(3) Then Return "*"
            Else
                If _playerRotations(0) > 0 Then
                    If _playerStartBench(0) Then Return _playerRotations(0) & "*"
                    Return _playerRotations(0)
                End If
                If _playerStartBench(0) Then Return "*"
            End If
            Return String.Empty
        End Get
    End Property

    'Q2
    Public ReadOnly Property Q2Heading() As String
        Get
            ' When mirrored, column 2 shows quarter 3 and reads slot 2.
            If _rightToLeft Then
                Return "Q3"
            End If
            Return "Q2"
        End Get
    End Property
    Public ReadOnly Property Q2Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(2), True)
            End If
            Return CalcMinutes(_time(1), True)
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
    Public ReadOnly Property Q2PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                Return _playerFieldLength(2)
            End If
            Return _playerFieldLength(1)
        End Get
    End Property
    Public ReadOnly Property Q2PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(2)
            End If
            Return _playerFieldBackColour(1)
        End Get
    End Property
    Public ReadOnly Property Q2PlayerBenchTime() As String
        Get
            If _rightToLeft Then
                Return _playerBenchLength(2)
            End If
            Return _playerBenchLength(1)
        End Get
    End Property
    Public ReadOnly Property Q2PlayerPercent() As String
        Get
            If _rightToLeft Then
                Return CalcPercent(_playerFieldTime(2), _time(2), True)
            End If
            Return CalcPercent(_playerFieldTime(1), _time(1), True)
        End Get
    End Property
    Public ReadOnly Property Q2PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(2)
            End If
            Return _playerPercentBackColour(1)
        End Get
    End Property
    Public ReadOnly Property Q2PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(2) > 0 Then
                    If _playerStartBench(2) Then Return _playerRotations(2) & "*"
                    Return _playerRotations(2)
                End If
                If _playerStartBench(2) Then Return "*"
            Else
                If _playerRotations(1) > 0 Then
                    If _playerStartBench(1) Then Return _playerRotations(1) & "*"
                    Return _playerRotations(1)
                End If
                If _playerStartBench(1) Then Return "*"
            End If
            Return String.Empty
        End Get
    End Property

    'Q3
    Public ReadOnly Property Q3Heading() As String
        Get
            If _rightToLeft Then
                Return "Q2"
            End If
            Return "Q3"
        End Get
    End Property
    ''' <summary>
    ''' When mirrored, column 3 reads slot 1, which is quarter 2.
    ''' </summary>
    Public ReadOnly Property Q3Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(1), True)
            End If
            Return CalcMinutes(_time(2), True)
        End Get
    End Property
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
    Public ReadOnly Property Q3PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                Return _playerFieldLength(1)
            End If
            Return _playerFieldLength(2)
        End Get
    End Property
    Public ReadOnly Property Q3PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(1)
            End If
            Return _playerFieldBackColour(2)
        End Get
    End Property
    Public ReadOnly Property Q3PlayerBenchTime() As String
        Get
            If _rightToLeft Then
                Return _playerBenchLength(1)
            End If
            Return _playerBenchLength(2)
        End Get
    End Property
    Public ReadOnly Property Q3PlayerPercent() As String
        Get
            If _rightToLeft Then
                Return CalcPercent(_playerFieldTime(1), _time(1), True)
            End If
            Return CalcPercent(_playerFieldTime(2), _time(2), True)
        End Get
    End Property
    Public ReadOnly Property Q3PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(1)
            End If
            Return _playerPercentBackColour(2)
        End Get
    End Property
    Public ReadOnly Property Q3PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(1) > 0 Then
                    If _playerStartBench(1) Then Return _playerRotations(1) & "*"
                    Return _playerRotations(1)
                End If
                If _playerStartBench(1) Then Return "*"
            Else
                If _playerRotations(2) > 0 Then
                    If _playerStartBench(2) Then Return _playerRotations(2) & "*"
                    Return _playerRotations(2)
                End If
                If _playerStartBench(2) Then Return "*"
            End If
            Return String.Empty
        End Get
    End Property

    'Q4
    Public ReadOnly Property Q4Heading() As String
        Get
            ' When mirrored, column 4 shows quarter 1, which completes the reversal begun in
            ' Q1Heading.
            If _rightToLeft Then
                Return "Q1"
            End If
            Return "Q4"
        End Get
    End Property
    Public ReadOnly Property Q4Time() As String
        Get
            If _rightToLeft Then
                Return CalcMinutes(_time(0), True)
            End If
            Return CalcMinutes(_time(3), True)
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
    Public ReadOnly Property Q4PlayerFieldTime() As String
        Get
            If _rightToLeft Then
                Return _playerFieldLength(0)
            End If
            Return _playerFieldLength(3)
        End Get
    End Property
    Public ReadOnly Property Q4PlayerFieldBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerFieldBackColour(0)
            End If
            Return _playerFieldBackColour(3)
        End Get
    End Property
    Public ReadOnly Property Q4PlayerBenchTime() As String
        Get
            If _rightToLeft Then
                Return _playerBenchLength(0)
            End If
            Return _playerBenchLength(3)
        End Get
    End Property
    Public ReadOnly Property Q4PlayerPercent() As String
        Get
            If _rightToLeft Then
                Return CalcPercent(_playerFieldTime(0), _time(0), True)
            End If
            Return CalcPercent(_playerFieldTime(3), _time(3), True)
        End Get
    End Property
    Public ReadOnly Property Q4PlayerPercentBackColour() As String
        Get
            If _rightToLeft Then
                Return _playerPercentBackColour(0)
            End If
            Return _playerPercentBackColour(3)
        End Get
    End Property
    Public ReadOnly Property Q4PlayerRotations() As String
        Get
            If _rightToLeft Then
                If _playerRotations(0) > 0 Then
                    If _playerStartBench(0) Then Return _playerRotations(0) & "*"
                    Return _playerRotations(0)
                End If
                If _playerStartBench(0) Then Return "*"
            Else
                If _playerRotations(3) > 0 Then
                    If _playerStartBench(3) Then Return _playerRotations(3) & "*"
                    Return _playerRotations(3)
                End If
                If _playerStartBench(3) Then Return "*"
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property MatchTime() As String
        Get
            ' Sum of the four stored quarter lengths; for example, 600 each gives
            ' CalcMinutes(2400, False). rightToLeft does not affect it.
            Return CalcMinutes(_time.Sum, False)
        End Get
    End Property
    Public ReadOnly Property MatchRotations() As Integer
        Get
            ' Team rotations over all four quarters; quarters whose columns show blank count as
            ' zero.
            Return _rotations.Sum
        End Get
    End Property

    Public ReadOnly Property MatchPlayerFieldTime() As String
        Get
            ' Sums the player's quarter Time values, not the stint strings.
            Return CalcMinutes(_playerFieldTime.Sum, False)
        End Get
    End Property
    Public ReadOnly Property MatchPlayerFieldBackColour() As String
        Get
            Return _matchPlayerFieldBackColour
        End Get
    End Property
    Public ReadOnly Property MatchPlayerBenchTime() As String
        Get
            ' Bench time is match length minus field time rather than a sum of the bench stints:
            ' quarters of 600 with 1800 on the field give CalcMinutes(600, False).
            Return CalcMinutes(_time.Sum - _playerFieldTime.Sum, False)
        End Get
    End Property
    Public ReadOnly Property MatchPlayerPercent() As String
        Get
            ' Whole-match percent from the array sums; its colour was decided from
            ' player.MatchTime instead.
            Return CalcPercent(_playerFieldTime.Sum, _time.Sum, True)
        End Get
    End Property
    Public ReadOnly Property MatchPlayerPercentBackColour() As String
        Get
            Return _matchPlayerPercentBackColour
        End Get
    End Property
    Public ReadOnly Property MatchPlayerRotations() As Integer
        Get
            ' Plain total; the bench-start asterisk appears only in the per-quarter columns.
            Return _playerRotations.Sum
        End Get
    End Property

#End Region

End Class
