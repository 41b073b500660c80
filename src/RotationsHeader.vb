''' <summary>
''' Collects one team's per-quarter time, rotation counts, rotation speed and quarter winner from a
''' match, plus whole-match totals, and formats them for a rotations header. The constructor copies
''' raw numbers into four-slot arrays indexed by quarter minus one, and the properties format them
''' on each read. teamType selects whose rotations are shown and which side the winning margins are
''' signed from, so "+" always means this team won. Unplayed quarters, with zero time or rotations,
''' read as empty strings.
''' </summary>
Public Class RotationsHeader
#Region "Declarations"
    ''' <summary>
    ''' Quarter durations in seconds, as passed to CalcMinutes; a zero time marks the quarter as
    ''' unplayed for the winner display.
    ''' </summary>
    Private _time(3) As Integer
    Private _rotations(3) As Integer
    Private _speed(3) As Decimal
    Private _winner(3) As String
    Private _matchWinner As String
#End Region

#Region "Constructors"
    Public Sub New(match As FTLibrary.Match, teamType As String)
        For i = 1 To 4
            _time(i - 1) = match.Quarter(i).Time
            ' The winner text is the match's quarter result. A margin is appended only when that
            ' result equals one of the team names, so any other result gets no suffix.
            _winner(i - 1) = match.QuarterResult(i)
            If match.QuarterResult(i) = match.HomeTeam.Name Then
                ' Signed from this team's side: home 20 and away 14 gives "Home (+6)" for teamType
                ' "Home" but "Home (-6)" for "Away". Any value other than "Home" is signed as the
                ' away side.
                _winner(i - 1) &= " (" & If(teamType = "Home", "+", "-") & (match.HomeTeam.Quarter(i).Score - match.AwayTeam.Quarter(i).Score) & ")"
            ElseIf match.QuarterResult(i) = match.AwayTeam.Name Then
                _winner(i - 1) &= " (" & If(teamType = "Home", "-", "+") & (match.AwayTeam.Quarter(i).Score - match.HomeTeam.Quarter(i).Score) & ")"
            End If
        Next
        _matchWinner = match.MatchResult
        If match.MatchResult = match.HomeTeam.Name Then
            ' Same margin rule as the quarters, applied to the whole-match scores.
            _matchWinner &= " (" & If(teamType = "Home", "+", "-") & (match.HomeTeam.MatchScore - match.AwayTeam.MatchScore) & ")"
        ElseIf match.MatchResult = match.AwayTeam.Name Then
            _matchWinner &= " (" & If(teamType = "Home", "-", "+") & (match.AwayTeam.MatchScore - match.HomeTeam.MatchScore) & ")"
        End If

        ' Only exact "Home" or "Away" loads figures; any other teamType leaves rotations and
        ' speeds at zero, so every rotation property reads as empty.
        Select Case teamType
            Case "Home"
                For i = 1 To 4
                    _rotations(i - 1) = match.HomeTeam.Quarter(i).Rotations
                    _speed(i - 1) = match.HomeTeam.Quarter(i).RotationSpeed
                Next
            Case "Away"
                For i = 1 To 4
                    _rotations(i - 1) = match.AwayTeam.Quarter(i).Rotations
                    _speed(i - 1) = match.AwayTeam.Quarter(i).RotationSpeed
                Next
        End Select
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property Q1Time As String
        Get
            ' Zero time renders blank through CalcMinutes' default.
            Return CalcMinutes(_time(0))
        End Get
    End Property

    Public ReadOnly Property Q1Rotations As String
        Get
            ' A count of zero or less shows blank instead of "0"; the integer is converted to text
            ' on return.
            If _rotations(0) > 0 Then
                Return _rotations(0)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q1RotationsRate As String
        Get
            If _rotations(0) > 0 Then
                ' The suffix is suppressed so the cell holds just the number.
                Return CalcRotationsRate(_time(0), _rotations(0), False)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q1RotationsSpeed As String
        Get
            If _rotations(0) > 0 Then
                ' "N1" gives one decimal with culture group separators, so 2.25 renders as "2.3".
                Return _speed(0).ToString("N1")
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q1Winner As String
        Get
            ' Gated on time rather than rotations, so a played quarter still shows its winner when
            ' the count is zero.
            If _time(0) > 0 Then
                Return _winner(0)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q2Time As String
        Get
            Return CalcMinutes(_time(1))
        End Get
    End Property

    Public ReadOnly Property Q2Rotations As String
        Get
            If _rotations(1) > 0 Then
                Return _rotations(1)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q2RotationsRate As String
        Get
            If _rotations(1) > 0 Then
                ' Same pattern as quarter 1, reading slot 1 of each array.
                Return CalcRotationsRate(_time(1), _rotations(1), False)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q2RotationsSpeed As String
        Get
            If _rotations(1) > 0 Then
                Return _speed(1).ToString("N1")
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q2Winner As String
        Get
            If _time(1) > 0 Then
                Return _winner(1)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q3Time As String
        Get
            Return CalcMinutes(_time(2))
        End Get
    End Property

    Public ReadOnly Property Q3Rotations As String
        Get
            If _rotations(2) > 0 Then
                Return _rotations(2)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q3RotationsRate As String
        Get
            If _rotations(2) > 0 Then
                ' Slot 2 holds quarter 3.
                Return CalcRotationsRate(_time(2), _rotations(2), False)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q3RotationsSpeed As String
        Get
            If _rotations(2) > 0 Then
                Return _speed(2).ToString("N1")
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q3Winner As String
        Get
            If _time(2) > 0 Then
                Return _winner(2)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q4Time As String
        Get
            Return CalcMinutes(_time(3))
        End Get
    End Property

    Public ReadOnly Property Q4Rotations As String
        Get
            If _rotations(3) > 0 Then
                Return _rotations(3)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q4RotationsRate As String
        Get
            If _rotations(3) > 0 Then
                ' Slot 3 holds quarter 4.
                Return CalcRotationsRate(_time(3), _rotations(3), False)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q4RotationsSpeed As String
        Get
            If _rotations(3) > 0 Then
                Return _speed(3).ToString("N1")
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property Q4Winner As String
        Get
            If _time(3) > 0 Then
                Return _winner(3)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property MatchTime As String
        Get
            ' Unlike the quarter times, the total shows "00:00" instead of blank.
            Return CalcMinutes(_time.Sum, False)
        End Get
    End Property

    Public ReadOnly Property MatchRotations As String
        Get
            ' Always a number, so the total shows "0" where the quarter cells are blank.
            Return _rotations.Sum.ToString
        End Get
    End Property

    Public ReadOnly Property MatchRotationsRate As String
        Get
            ' Rate over the whole match from summed time and rotations, e.g. 30 rotations in 1800
            ' seconds gives "1".
            Return CalcRotationsRate(_time.Sum, _rotations.Sum, False)
        End Get
    End Property

    Public ReadOnly Property MatchRotationsSpeed As String
        Get
            Dim count As Integer = 0
            For i = 0 To 3
                ' Counts quarters that have both time and rotations, and this count becomes the
                ' divisor below.
                If _time(i) > 0 And _rotations(i) > 0 Then
                    count += 1
                End If
            Next

            If count = 0 Then
                Return "0.0"
            Else
                ' All four stored speeds are added, but only counted quarters divide them. Speeds
                ' 2.0 and 2.5 over two counted quarters give 2.25, which Decimal Math.Round to
                ' even makes "2.2".
                Return Math.Round((_speed(0) + _speed(1) + _speed(2) + _speed(3)) / count, 1).ToString
            End If
        End Get
    End Property

    Public ReadOnly Property MatchWinner As String
        Get
            Return _matchWinner
        End Get
    End Property
#End Region
End Class
