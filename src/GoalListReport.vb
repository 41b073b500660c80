''' <summary>
''' Holds one display row as plain strings: a quarter, a time and a team, plus a name and background
''' colour for a field cell and for a bench cell, and a border style. The two foreground colours are
''' not stored. Each is worked out on every read from the matching background colour: four named
''' colours give white text and every other value gives black. Every field except the time starts
''' with a default, so a row can be shown before all of it is filled in.
''' </summary>
Public Class GoalListReport
    Private _quarter As String = ""
    ''' <summary>
    ''' This field has no initializer, so Time returns Nothing until it is assigned, unlike the
    ''' other string fields.
    ''' </summary>
    Private _time As String
    Private _team As String = ""
    Private _fieldName As String = ""
    ''' <summary>
    ''' Colours are kept as colour names. The default "Transparent" is not one of the four names
    ''' tested below, so it yields black text.
    ''' </summary>
    Private _fieldBackColour As String = "Transparent"

    Private _benchName As String = ""
    Private _benchBackColour As String = "Transparent"

    ''' <summary>
    ''' The border style is another name string that defaults to "None". It is stored and returned
    ''' unchanged.
    ''' </summary>
    Private _borderStyle As String = "None"

    Public Property Quarter() As String
        Get
            Return _quarter
        End Get
        Set(ByVal value As String)
            _quarter = value
        End Set
    End Property

    Public Property Time() As String
        Get
            Return _time
        End Get
        Set(ByVal value As String)
            _time = value
        End Set
    End Property

    Public Property Team() As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return _fieldName
        End Get
        Set(ByVal value As String)
            _fieldName = value
        End Set
    End Property

    Public Property FieldBackColour() As String
        Get
            Return _fieldBackColour
        End Get
        Set(ByVal value As String)
            _fieldBackColour = value
        End Set
    End Property

    ''' <summary>
    ''' This is derived from _fieldBackColour on each read rather than stored, so it follows any
    ''' later change to FieldBackColour. For example, "Purple" gives "White", while "Yellow" or the
    ''' default "Transparent" gives "Black".
    ''' </summary>
    Public ReadOnly Property FieldForeColour() As String
        Get
            If _
                _fieldBackColour = "Blue" Or _
                _fieldBackColour = "Green" Or _
                _fieldBackColour = "Purple" Or _
                _fieldBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property

    Public Property BenchName() As String
        Get
            Return _benchName
        End Get
        Set(ByVal value As String)
            _benchName = value
        End Set
    End Property

    Public Property BenchBackColour() As String
        Get
            Return _benchBackColour
        End Get
        Set(ByVal value As String)
            _benchBackColour = value
        End Set
    End Property

    ''' <summary>
    ''' This applies the same rule as FieldForeColour to the bench background. "Blue", "Green",
    ''' "Purple" and "Red" give "White" and anything else gives "Black", so keep the two name lists
    ''' in step.
    ''' </summary>
    Public ReadOnly Property BenchForeColour() As String
        Get
            If _
                _benchBackColour = "Blue" Or _
                _benchBackColour = "Green" Or _
                _benchBackColour = "Purple" Or _
                _benchBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property

    Public Property BorderStyle() As String
        Get
            Return _borderStyle
        End Get
        Set(ByVal value As String)
            _borderStyle = value
        End Set
    End Property
End Class
