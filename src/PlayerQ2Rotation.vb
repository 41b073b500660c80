' Converts a single MatchPlayerTimeline entry into fixed display strings that are exposed through
' read-only properties. The time of day and the ToString text are copied directly. The quarter
' time, the length, and the field, bench, match field and match bench times each go through
' CalcMinutes with False. Its members match PlayerQ1Rotation, PlayerQ3Rotation and
' PlayerQ4Rotation one for one, so keep all four in step when adding or renaming a column.
Imports FTLibrary

Public Class PlayerQ2Rotation
    Private ReadOnly _timeOfDay As String
    Private ReadOnly _time As String
    Private ReadOnly _type As String
    Private ReadOnly _length As String
    Private ReadOnly _fieldTime As String
    Private ReadOnly _benchTime As String
    Private ReadOnly _matchFieldTime As String
    Private ReadOnly _matchBenchTime As String

    ''' <summary>
    ''' Everything is formatted here once, so the properties do no work and never see later changes
    ''' to the entry.
    ''' </summary>
    Public Sub New(ByVal rotation As MatchPlayerTimeline)

        ' This value is stored without CalcMinutes, unlike every other time column in this row.
        _timeOfDay = rotation.TimeOfDay
        _time = CalcMinutes(rotation.QuarterTime, False)
        ' The type column is the entry's ToString result, so changing that method changes what
        ' this column shows.
        _type = rotation.ToString
        _length = CalcMinutes(rotation.Length, False)
        ' Quarter running times come first and match running times follow.
        _fieldTime = CalcMinutes(rotation.FieldTime, False)
        _benchTime = CalcMinutes(rotation.BenchTime, False)
        _matchFieldTime = CalcMinutes(rotation.MatchFieldTime, False)
        _matchBenchTime = CalcMinutes(rotation.MatchBenchTime, False)

    End Sub

    Public ReadOnly Property TimeOfDay() As String
        Get
            Return _timeOfDay
        End Get
    End Property

    Public ReadOnly Property Time() As String
        Get
            Return _time
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Length() As String
        Get
            Return _length
        End Get
    End Property

    Public ReadOnly Property FieldTime() As String
        Get
            Return _fieldTime
        End Get
    End Property

    Public ReadOnly Property BenchTime() As String
        Get
            Return _benchTime
        End Get
    End Property

    Public ReadOnly Property MatchFieldTime() As String
        Get
            Return _matchFieldTime
        End Get
    End Property

    Public ReadOnly Property MatchBenchTime() As String
        Get
            Return _matchBenchTime
        End Get
    End Property
End Class
