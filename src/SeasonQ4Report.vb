''' <summary>
''' Same members and rules as SeasonMatchReport, used for quarter four.
''' </summary>
Public Class SeasonQ4Report

    Private _team As String
    Private _opposition As String
    Private _round As String
    Private _result As String
    Private _resultTotal As String
    ''' <summary>
    ''' Score and ScoreTotal are plain stored whole numbers; nothing in the class derives either one
    ''' from the other or from Result.
    ''' </summary>
    Private _score As Integer
    Private _scoreTotal As Integer
    Private _rotations As Integer
    ''' <summary>
    ''' This is an Integer although RotationsAverage is declared Decimal, so set values are rounded
    ''' to whole numbers.
    ''' </summary>
    Private _rotationsAverage As Integer
    ''' <summary>
    ''' These two fields hold counts of seconds, and the Time getters format them as minutes and
    ''' seconds, so 2400 reads as "40:00".
    ''' </summary>
    Private _time As Integer
    Private _timeAverage As Integer
    Private _speed As String
    Private _speedAverage As String

    ''' <summary>
    ''' This property has no field behind it and returns an empty string on every read, whatever
    ''' else is set.
    ''' </summary>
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
    ''' <summary>
    ''' The text is built on every read, so RoundNumber "5" with Opposition "Hawks" gives "Round 5
    ''' vs. Hawks", and with neither set it gives "Round  vs. ".
    ''' </summary>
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
            ' VB string comparison treats Nothing as an empty string, so a row whose result and
            ' team are both unset reads as Won.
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
            ' Each of the three outcomes that Result returns gets a colour, so a result naming the
            ' team gives LightGreen and one naming the opposition gives LightCoral.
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
            ' The implicit narrowing rounds half to even, so 2.5 is stored as 2 and 3.5 as 4, and
            ' the getter returns that whole number.
            _rotationsAverage = value
        End Set
    End Property
    Public Property Time() As String
        Get
            Return CalcMinutes(_time, False)
        End Get
        Set(ByVal value As String)
            ' The setter expects seconds as numeric text. Text that is not a number, including the
            ' "40:00" form the getter returns, throws an InvalidCastException.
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
            ' The rate is worked out from the stored seconds and rotations on every read, so 80
            ' rotations over 2400 seconds (40 minutes) read as "2 / Minute".
            Return CalcRotationsRate(_time, _rotations, True)
        End Get
    End Property
    Public ReadOnly Property RateAverage() As String
        Get
            ' This uses the whole-number rotations average, so any fraction dropped by the
            ' RotationsAverage setter is missing from this rate too.
            Return CalcRotationsRate(_timeAverage, _rotationsAverage, True)
        End Get
    End Property
End Class
