''' <summary>
''' Builds one row of a per-player report for the "Back" position. The constructor reads a match,
''' one player and a team side a single time and copies each quarter's values into four-element
''' arrays, where index q - 1 holds quarter q. The read-only properties then turn those stored
''' values into display strings and colours for four quarter columns and a match total column. When
''' rightToLeft is set, the quarter-column properties read the arrays in reverse order, so column Q1
''' shows quarter 4 and column Q4 shows quarter 1. The match total properties ignore that flag.
''' </summary>
Public Class PositionBackReport
  ''' <summary>
  ''' Key passed to Position(...) on each player quarter, so every position time and position
  ''' rotation count in this row refers to this one position.
  ''' </summary>
  Private Const Position As String = "Back"

  ''' <summary>
  ''' All match and player data is read here and copied into fields; no property reads match or
  ''' player again. The rightToLeft flag is only stored at this point and takes effect when the
  ''' quarter getters choose an index. The showAlerts argument is not used in the shown code.
  ''' </summary>
  Sub New(match As FTLibrary.Match, player As FTLibrary.MatchPlayer, teamType As String, rightToLeft As Boolean, showAlerts As Boolean)
    _rightToLeft = rightToLeft
    _number = player.Number
    ' Shown as "LastName, FirstName", for example "Smith, Jo".
    _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
    _foreColour = "Black"
    ' Only the four statuses are mapped. Any other value leaves BackColour as Nothing and
    ' ForeColour as Black.
    Select Case player.InjuryStatus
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

    ' The source collections are indexed 1 to 4, and the arrays are filled at q - 1. So quarter 1
    ' lands at index 0 and quarter 4 at index 3.
    For q As Integer = 1 To 4
      _time(q - 1) = match.Quarter(q).Time
      ' Only the exact strings "Home" and "Away" are matched. Any other teamType leaves that
      ' quarter's team rotations at 0, so the QnRotations cells come out blank and MatchRotations
      ' is 0. The bench lookup below still passes teamType to match.Team.
      Select Case teamType
        Case "Home"
          _rotations(q - 1) = match.HomeTeam.Quarter(q).Rotations
        Case "Away"
          _rotations(q - 1) = match.AwayTeam.Quarter(q).Rotations
      End Select

      _playerFieldTime(q - 1) = player.Quarter(q).Time
      ' The same quarter object supplies the total field time (line above) and the time in this
      ' position. Later getters show both as a pair, "position (field)".
      _playerPositionTime(q - 1) = player.Quarter(q).Position(Position).Time
      _playerRotations(q - 1) = player.Quarter(q).Rotations
      _playerPositionRotations(q - 1) = player.Quarter(q).Position(Position).Rotations
      ' Every quarter gets the same two colours here, and nothing else in this class changes them.
      ' The per-quarter colour getters therefore differ only in which index they read.
      _playerFieldBackColour(q - 1) = "Transparent"
      _playerPercentBackColour(q - 1) = "AntiqueWhite"

      Dim startBench As FTLibrary.MatchPlayerExtended

      ' Marks the quarter if this player's MatchID appears in that quarter's starting bench. Exit
      ' For stops at the first hit, so a duplicate entry has no effect. If no entry matches, the
      ' flag keeps its default of False.
      For Each startBench In match.Team(teamType).Quarter(q).StartingBench
        If startBench.MatchID = player.MatchID Then
          _playerStartBench(q - 1) = True
          Exit For
        End If
      Next
    Next

    ' Colours for the match total column, kept apart from the per-quarter arrays.
    _matchPlayerFieldBackColour = "Transparent"
    _matchPlayerPercentBackColour = "LemonChiffon"
  End Sub

  Private _rightToLeft As Boolean
  Private _number As String
  Private _name As String
  Private _backColour As String
  Private _foreColour As String
  ''' <summary>
  ''' In Visual Basic, New Integer(3) sets the upper bound rather than the length. That gives
  ''' indices 0 to 3, one per quarter, all starting at 0 until the constructor fills them.
  ''' </summary>
  Private _time As Integer() = New Integer(3) {}
  Private _rotations As Integer() = New Integer(3) {}
  Private _playerFieldTime As Integer() = New Integer(3) {}
  Private _playerPositionTime As Integer() = New Integer(3) {}
  Private _playerFieldBackColour As String() = New String(3) {}
  Private _playerPercentBackColour As String() = New String(3) {}
  Private _playerRotations As Integer() = New Integer(3) {}
  Private _playerPositionRotations As Integer() = New Integer(3) {}
  ''' <summary>
  ''' Defaults to False in each quarter. It becomes True only when the bench scan finds the player,
  ''' and it adds the "*" marker to the rotations cells.
  ''' </summary>
  Private _playerStartBench As Boolean() = New Boolean(3) {}
  Private _matchPlayerFieldBackColour As String
  Private _matchPlayerPercentBackColour As String

  Public ReadOnly Property Number As String
    Get
      Return _number
    End Get
  End Property

  Public ReadOnly Property Name As String
    Get
      Return _name
    End Get
  End Property

  Public ReadOnly Property BackColour As String
    Get
      Return _backColour
    End Get
  End Property

  Public ReadOnly Property ForeColour As String
    Get
      Return _foreColour
    End Get
  End Property

  ''' <summary>
  ''' Column headings mirror when rightToLeft is set: Q1 reads "Q4", Q2 "Q3", Q3 "Q2" and Q4 "Q1".
  ''' Each data getter in a column uses the matching index, so heading and data stay together. For
  ''' example, with rightToLeft the Q1 column reads index 3 throughout.
  ''' </summary>
  Public ReadOnly Property Q1Heading As String
    Get
      If _rightToLeft Then
        Return "Q4"
      Else
        Return "Q1"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other quarter cells, the time cell is never blanked. It always returns CalcMinutes
  ''' for the stored quarter time, even when that time is 0.
  ''' </summary>
  Public ReadOnly Property Q1Time As String
    Get
      If _rightToLeft Then
        Return CalcMinutes(_time(3), True)
      Else
        Return CalcMinutes(_time(0), True)
      End If
    End Get
  End Property

  ''' <summary>
  ''' A count of 0 or below gives an empty cell rather than "0". In right-to-left mode, the count
  ''' for quarter 4 appears here.
  ''' </summary>
  Public ReadOnly Property Q1Rotations As String
    Get
      If _rightToLeft Then
        If _rotations(3) > 0 Then
          Return CStr(_rotations(3))
        End If
      Else
        If _rotations(0) > 0 Then
          Return CStr(_rotations(0))
        End If
      End If

      Return String.Empty
    End Get
  End Property

  ''' <summary>
  ''' Shown as "position (field)". For example, position time 300 and field time 600 give
  ''' CalcMinutes(300) followed by CalcMinutes(600) in brackets. The cell is blank whenever the
  ''' position time is 0, even if the player spent time on the field in another position.
  ''' </summary>
  Public ReadOnly Property Q1PlayerFieldTime As String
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

  Public ReadOnly Property Q1PlayerFieldBackColour As String
    Get
      If _rightToLeft Then
        Return _playerFieldBackColour(3)
      Else
        Return _playerFieldBackColour(0)
      End If
    End Get
  End Property

  ''' <summary>
  ''' The first figure is CalcPercent of position time over field time, and the bracketed one is
  ''' field time over quarter time. For example, 300, 600 and 1200 give CalcPercent(300, 600) and
  ''' CalcPercent(600, 1200). The cell is blanked under the same position-time test as the field
  ''' time cell.
  ''' </summary>
  Public ReadOnly Property Q1PlayerPercent As String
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

  Public ReadOnly Property Q1PlayerPercentBackColour As String
    Get
      If _rightToLeft Then
        Return _playerPercentBackColour(3)
      Else
        Return _playerPercentBackColour(0)
      End If
    End Get
  End Property

  ''' <summary>
  ''' There are three outcomes. With rotations, the cell reads "position (total)" plus "*" if the
  ''' player started on the bench, for example 2, 3 and True give "2 (3)*". With no rotations but a
  ''' bench start, it reads just "*". Otherwise it is empty.
  ''' </summary>
  Public ReadOnly Property Q1PlayerRotations As String
    Get
      If _rightToLeft Then
        If _playerRotations(3) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(3), _playerRotations(3), If(_playerStartBench(3), "*", ""))
        ElseIf _playerStartBench(3) Then
          Return "*"
        End If
      Else
        If _playerRotations(0) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(0), _playerRotations(0), If(_playerStartBench(0), "*", ""))
        ElseIf _playerStartBench(0) Then
          Return "*"
        End If
      End If

      Return ""
    End Get
  End Property

  Public ReadOnly Property Q2Heading As String
    Get
      If _rightToLeft Then
        Return "Q3"
      Else
        Return "Q2"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Reads index 2 in right-to-left mode, otherwise index 1. The same pair of indices is used by
  ''' every Q2 getter below.
  ''' </summary>
  Public ReadOnly Property Q2Time As String
    Get
      If _rightToLeft Then
        Return CalcMinutes(_time(2), True)
      Else
        Return CalcMinutes(_time(1), True)
      End If
    End Get
  End Property

  Public ReadOnly Property Q2Rotations As String
    Get
      If _rightToLeft Then
        If _rotations(2) > 0 Then
          Return CStr(_rotations(2))
        End If
      Else
        If _rotations(1) > 0 Then
          Return CStr(_rotations(1))
        End If
      End If

      Return String.Empty
    End Get
  End Property

  ''' <summary>
  ''' Same rule as Q1PlayerFieldTime, applied to the second column's index.
  ''' </summary>
  Public ReadOnly Property Q2PlayerFieldTime As String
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

  Public ReadOnly Property Q2PlayerFieldBackColour As String
    Get
      If _rightToLeft Then
        Return _playerFieldBackColour(2)
      Else
        Return _playerFieldBackColour(1)
      End If
    End Get
  End Property

  Public ReadOnly Property Q2PlayerPercent As String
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

  Public ReadOnly Property Q2PlayerPercentBackColour As String
    Get
      If _rightToLeft Then
        Return _playerPercentBackColour(2)
      Else
        Return _playerPercentBackColour(1)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same three outcomes as Q1PlayerRotations, using the second column's index.
  ''' </summary>
  Public ReadOnly Property Q2PlayerRotations As String
    Get
      If _rightToLeft Then
        If _playerRotations(2) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(2), _playerRotations(2), If(_playerStartBench(2), "*", ""))
        ElseIf _playerStartBench(2) Then
          Return "*"
        End If
      Else
        If _playerRotations(1) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(1), _playerRotations(1), If(_playerStartBench(1), "*", ""))
        ElseIf _playerStartBench(1) Then
          Return "*"
        End If
      End If

      Return ""
    End Get
  End Property

  Public ReadOnly Property Q3Heading As String
    Get
      If _rightToLeft Then
        Return "Q2"
      Else
        Return "Q3"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Column Q3 reads index 1 in right-to-left mode and index 2 otherwise.
  ''' </summary>
  Public ReadOnly Property Q3Time As String
    Get
      If _rightToLeft Then
        Return CalcMinutes(_time(1), True)
      Else
        Return CalcMinutes(_time(2), True)
      End If
    End Get
  End Property

  Public ReadOnly Property Q3Rotations As String
    Get
      If _rightToLeft Then
        If _rotations(1) > 0 Then
          Return CStr(_rotations(1))
        End If
      Else
        If _rotations(2) > 0 Then
          Return CStr(_rotations(2))
        End If
      End If

      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property Q3PlayerFieldTime As String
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

  Public ReadOnly Property Q3PlayerFieldBackColour As String
    Get
      If _rightToLeft Then
        Return _playerFieldBackColour(1)
      Else
        Return _playerFieldBackColour(2)
      End If
    End Get
  End Property

  Public ReadOnly Property Q3PlayerPercent As String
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

  Public ReadOnly Property Q3PlayerPercentBackColour As String
    Get
      If _rightToLeft Then
        Return _playerPercentBackColour(1)
      Else
        Return _playerPercentBackColour(2)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same three outcomes as Q1PlayerRotations, using the third column's index.
  ''' </summary>
  Public ReadOnly Property Q3PlayerRotations As String
    Get
      If _rightToLeft Then
        If _playerRotations(1) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(1), _playerRotations(1), If(_playerStartBench(1), "*", ""))
        ElseIf _playerStartBench(1) Then
          Return "*"
        End If
      Else
        If _playerRotations(2) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(2), _playerRotations(2), If(_playerStartBench(2), "*", ""))
        ElseIf _playerStartBench(2) Then
          Return "*"
        End If
      End If

      Return ""
    End Get
  End Property

  Public ReadOnly Property Q4Heading As String
    Get
      If _rightToLeft Then
        Return "Q1"
      Else
        Return "Q4"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Column Q4 reads index 0 in right-to-left mode and index 3 otherwise, so it mirrors column Q1
  ''' exactly.
  ''' </summary>
  Public ReadOnly Property Q4Time As String
    Get
      If _rightToLeft Then
        Return CalcMinutes(_time(0), True)
      Else
        Return CalcMinutes(_time(3), True)
      End If
    End Get
  End Property

  Public ReadOnly Property Q4Rotations As String
    Get
      If _rightToLeft Then
        If _rotations(0) > 0 Then
          Return CStr(_rotations(0))
        End If
      Else
        If _rotations(3) > 0 Then
          Return CStr(_rotations(3))
        End If
      End If

      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property Q4PlayerFieldTime As String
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

  Public ReadOnly Property Q4PlayerFieldBackColour As String
    Get
      If _rightToLeft Then
        Return _playerFieldBackColour(0)
      Else
        Return _playerFieldBackColour(3)
      End If
    End Get
  End Property

  Public ReadOnly Property Q4PlayerPercent As String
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

  Public ReadOnly Property Q4PlayerPercentBackColour As String
    Get
      If _rightToLeft Then
        Return _playerPercentBackColour(0)
      Else
        Return _playerPercentBackColour(3)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same three outcomes as Q1PlayerRotations, using the fourth column's index.
  ''' </summary>
  Public ReadOnly Property Q4PlayerRotations As String
    Get
      If _rightToLeft Then
        If _playerRotations(0) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(0), _playerRotations(0), If(_playerStartBench(0), "*", ""))
        ElseIf _playerStartBench(0) Then
          Return "*"
        End If
      Else
        If _playerRotations(3) > 0 Then
          Return String.Format("{0} ({1}){2}", _playerPositionRotations(3), _playerRotations(3), If(_playerStartBench(3), "*", ""))
        ElseIf _playerStartBench(3) Then
          Return "*"
        End If
      End If

      Return ""
    End Get
  End Property

  ''' <summary>
  ''' Sums all four stored quarter times, so the order of the columns does not matter. It is the
  ''' only CalcMinutes call here that passes False as the second argument.
  ''' </summary>
  Public ReadOnly Property MatchTime As String
    Get
      Return CalcMinutes(_time.Sum(), False)
    End Get
  End Property

  ''' <summary>
  ''' Returned as an Integer, not a string. A zero total is therefore 0 rather than the blank that
  ''' the quarter rotation cells produce.
  ''' </summary>
  Public ReadOnly Property MatchRotations As Integer
    Get
      Return _rotations.Sum()
    End Get
  End Property

  ''' <summary>
  ''' Not blanked when the position time is 0, unlike the quarter cells. A player who never played
  ''' in this position still gets a value here, from CalcMinutes(0) and the field total.
  ''' </summary>
  Public ReadOnly Property MatchPlayerFieldTime As String
    Get
      Return String.Format("{0} ({1})", CalcMinutes(_playerPositionTime.Sum(), True), CalcMinutes(_playerFieldTime.Sum(), True))
    End Get
  End Property

  Public ReadOnly Property MatchPlayerFieldBackColour As String
    Get
      Return _matchPlayerFieldBackColour
    End Get
  End Property

  ''' <summary>
  ''' Works from ratios of the summed times, not an average of the quarter percentages. For example,
  ''' position times 300, 0, 0, 0 with field times 600, 600, 0, 0 give CalcPercent(300, 1200), not
  ''' the average of the two quarters. Like the field time total, this cell is never blanked.
  ''' </summary>
  Public ReadOnly Property MatchPlayerPercent As String
    Get
      Return String.Format("{0} ({1})", CalcPercent(_playerPositionTime.Sum(), _playerFieldTime.Sum(), True), CalcPercent(_playerFieldTime.Sum(), _time.Sum(), True))
    End Get
  End Property

  Public ReadOnly Property MatchPlayerPercentBackColour As String
    Get
      Return _matchPlayerPercentBackColour
    End Get
  End Property

  ''' <summary>
  ''' Always shows "position (total)" from the four summed counts, for example "0 (0)". It never
  ''' carries the "*" bench marker.
  ''' </summary>
  Public ReadOnly Property MatchPlayerRotations As String
    Get
      Return String.Format("{0} ({1})", _playerPositionRotations.Sum(), _playerRotations.Sum())
    End Get
  End Property
End Class
