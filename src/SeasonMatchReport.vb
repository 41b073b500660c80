''' <summary>
''' One row of a season's match list, built with the empty constructor and then filled property by
''' property. Most properties store their value and return it as given. A few are worked out when
''' read, from the round, the two side names, the stored winner, and the stored time and rotations.
''' Set Team and Opposition as well as Result, because the result is judged against those two names.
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

    ''' <summary>
    ''' Nothing is set here, so every field starts at Nothing or 0 until its property is assigned.
    ''' </summary>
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
            ' Round "5" against "Hawks" reads "Round 5 vs. Hawks"; an unset round or opponent
            ' leaves that place empty.
            Return String.Format("Round {0} vs. {1}", _round, _opposition)
        End Get
    End Property
    Public Property Result() As String
        Get
            ' The setter takes the winning side's name, as Match.MatchResult gives it, or "Draw".
            ' The getter tests that name against Team first, so a stored "Lions" with Team "Lions"
            ' reads Won. A name that matches neither side reads Draw.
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
            ' The colour follows the word that Result gives: LightGreen for Won, LightCoral for
            ' Lost and LemonChiffon for Draw.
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
            ' The getter passes the stored number through CalcMinutes, so reading Time does not
            ' give back the text that was set.
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            ' Assigning text to the Integer field converts it, so "2400" stores 2400. Text that is
            ' not a number raises an error at this assignment.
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
            ' Rate uses the raw stored time and rotations, not the text that the Time property
            ' returns.
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            ' The average rate is built from the two stored averages in the same way as Rate.
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class
