' Wraps one player timeline entry, together with the player's ID, number, name, a quarter and a
' status, as a row of a rotation breakdown report. The identity fields are copied once at
' construction. Time, Type, Length and the two percentages are recomputed from the current
' Rotation on every read, so assigning Rotation through its setter changes them too. Only Status
' and Rotation can be reassigned.
Imports FTLibrary

Public Class RotationBreakdownReport

    'CLASS CONSTRUCTOR
    Public Sub New(ByVal playerItem As MatchPlayer, ByVal quarter As Integer, ByVal status As Integer, ByVal rotationItem As MatchPlayerTimeline)
        ' Quarter and status are taken from the caller, not from the timeline entry, and are
        ' stored unchanged.
        _id = playerItem.ID
        _number = playerItem.Number
        _name = playerItem.LastName & ", " & playerItem.FirstName
        _quarter = quarter
        _status = status
        _rotation = rotationItem
    End Sub

    'CLASS VARIABLES
    Private _id As Integer
    Private _number As String
    Private _name As String

    Private _quarter As Integer
    Private _status As Integer

    Private _rotation As MatchPlayerTimeline

    'CLASS PROPERTIES
    Public ReadOnly Property ID() As Integer
        Get
            Return _id
        End Get
    End Property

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

    Public ReadOnly Property Quarter() As Integer
        Get
            Return _quarter
        End Get
    End Property

    Public Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
        End Set
    End Property

    Public Property Rotation() As MatchPlayerTimeline
        Get
            Return _rotation
        End Get
        Set(ByVal value As MatchPlayerTimeline)
            _rotation = value
        End Set
    End Property

    Public ReadOnly Property Time() As String
        Get
            ' This property and Type, Length and the percentages all read _rotation, so every one
            ' of them throws if Rotation is Nothing.
            Return CalcMinutes(_rotation.QuarterTime, False)
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            ' Type codes 0, 1 and 2 map directly to names. Any other code falls back to the
            ' entry's Status, where 0 means Bench and 1 means Field, the reverse of the Type
            ' codes. Example: Type 3 with Status 1 gives "Field".
            Select Case _rotation.Type
                Case 0
                    Return "Field"
                Case 1
                    Return "Bench"
                Case 2
                    Return "Substitute"
                Case Else
                    Select Case _rotation.Status
                        Case 0
                            Return "Bench"
                        Case 1
                            Return "Field"
                        Case Else
                            Return "Substitute"
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Length() As String
        Get
            Return CalcMinutes(_rotation.Length, False)
        End Get
    End Property

    Public ReadOnly Property QuarterPercent() As String
        Get
            ' Field time is measured against the quarter time of this entry, while MatchPercent
            ' uses the match-wide equivalents.
            Return CalcPercent(_rotation.FieldTime, _rotation.QuarterTime, True)
        End Get
    End Property

    Public ReadOnly Property MatchPercent() As String
        Get
            Return CalcPercent(_rotation.MatchFieldTime, _rotation.MatchTime, True)
        End Get
    End Property

End Class
