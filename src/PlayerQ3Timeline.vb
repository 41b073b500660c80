''' <summary>
''' Captures a player's segments for one quarter in 15 indexed slots of length and colour name, then
''' exposes each slot through a numbered read-only property. A single pass in the constructor fills
''' slot i from list item i, choosing colours by injury status first and by segment type only when
''' the status is No, exactly as PlayerMatchTimeline does. The state is set once and never written
''' again afterwards.
''' </summary>
Public Class PlayerQ3Timeline

    ''' <summary>
    ''' Bound 14 means indices 0 to 14. A list longer than 15 causes IndexOutOfRangeException in the
    ''' constructor.
    ''' </summary>
    Dim _length(14) As Integer
    ''' <summary>
    ''' Colour at the same index as the length it describes. It is Nothing where no item or no
    ''' matching case set it.
    ''' </summary>
    Dim _colour(14) As String

    ''' <summary>
    ''' The list's order decides the slots. Passing no items leaves lengths at 0 and colours at
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal timeline As List(Of FTLibrary.MatchPlayerTimeline))
        Dim i As Integer = 0
        For Each timelineItem As FTLibrary.MatchPlayerTimeline In timeline
            ' Assigned before the colour branches, so the length survives even if the status or
            ' type is unmatched.
            _length(i) = timelineItem.Length
            ' Injury overrides position: Temporary becomes Yellow, Permanent becomes Crimson and
            ' Retired becomes MidnightBlue, whatever the segment type.
            Select Case timelineItem.InjuryStatus
                Case FTLibrary.Enums.InjuryStatus.No
                    ' Uninjured path. Started and SubstitutedBack variants of the same place map
                    ' alike (bench White, midfield SkyBlue, attack LimeGreen), and an unlisted
                    ' type leaves the colour unset.
                    Select Case timelineItem.Type
                        Case FTLibrary.Enums.PlayerTimelineType.StartedOnBench
                            _colour(i) = "White"
                        Case FTLibrary.Enums.PlayerTimelineType.StartedOnMidfield
                            _colour(i) = "SkyBlue"
                        Case FTLibrary.Enums.PlayerTimelineType.StartedOnAttack
                            _colour(i) = "LimeGreen"
                        Case FTLibrary.Enums.PlayerTimelineType.SubstitutedBackToBench
                            _colour(i) = "White"
                        Case FTLibrary.Enums.PlayerTimelineType.SubstitutedBackToMidfield
                            _colour(i) = "SkyBlue"
                        Case FTLibrary.Enums.PlayerTimelineType.SubstitutedBackToAttack
                            _colour(i) = "LimeGreen"
                        ' Sending-offs and InjuredFromBench borrow the injury colours, so Yellow,
                        ' Crimson and MidnightBlue can each come from two different sources.
                        Case FTLibrary.Enums.PlayerTimelineType.SentOffFromBench
                            _colour(i) = "Yellow"
                        Case FTLibrary.Enums.PlayerTimelineType.SentOffFromField
                            _colour(i) = "Crimson"
                        Case FTLibrary.Enums.PlayerTimelineType.InjuredFromBench
                            _colour(i) = "MidnightBlue"
                    End Select
                Case FTLibrary.Enums.InjuryStatus.Temporary
                    _colour(i) = "Yellow"
                Case FTLibrary.Enums.InjuryStatus.Permanent
                    _colour(i) = "Crimson"
                Case FTLibrary.Enums.InjuryStatus.Retired
                    _colour(i) = "MidnightBlue"
            End Select
            ' Moves to the next slot for every item, whether or not a colour was assigned.
            i = i + 1
        Next
    End Sub

#Region "Properties"
    ''' <summary>
    ''' 1-based access: LengthN returns _length(N - 1).
    ''' </summary>
    Public ReadOnly Property Length1() As Integer
        Get
            Return _length(0)
        End Get
    End Property

    Public ReadOnly Property Length2() As Integer
        Get
            Return _length(1)
        End Get
    End Property

    Public ReadOnly Property Length3() As Integer
        Get
            Return _length(2)
        End Get
    End Property

    Public ReadOnly Property Length4() As Integer
        Get
            Return _length(3)
        End Get
    End Property

    Public ReadOnly Property Length5() As Integer
        Get
            Return _length(4)
        End Get
    End Property

    Public ReadOnly Property Length6() As Integer
        Get
            Return _length(5)
        End Get
    End Property

    Public ReadOnly Property Length7() As Integer
        Get
            Return _length(6)
        End Get
    End Property

    Public ReadOnly Property Length8() As Integer
        Get
            Return _length(7)
        End Get
    End Property

    Public ReadOnly Property Length9() As Integer
        Get
            Return _length(8)
        End Get
    End Property

    Public ReadOnly Property Length10() As Integer
        Get
            Return _length(9)
        End Get
    End Property

    Public ReadOnly Property Length11() As Integer
        Get
            Return _length(10)
        End Get
    End Property

    Public ReadOnly Property Length12() As Integer
        Get
            Return _length(11)
        End Get
    End Property

    Public ReadOnly Property Length13() As Integer
        Get
            Return _length(12)
        End Get
    End Property

    Public ReadOnly Property Length14() As Integer
        Get
            Return _length(13)
        End Get
    End Property

    ''' <summary>
    ''' Reads 0 unless the list had a fifteenth item.
    ''' </summary>
    Public ReadOnly Property Length15() As Integer
        Get
            Return _length(14)
        End Get
    End Property

    ''' <summary>
    ''' ColourN returns _colour(N - 1), pairing it with LengthN.
    ''' </summary>
    Public ReadOnly Property Colour1() As String
        Get
            Return _colour(0)
        End Get
    End Property

    Public ReadOnly Property Colour2() As String
        Get
            Return _colour(1)
        End Get
    End Property

    Public ReadOnly Property Colour3() As String
        Get
            Return _colour(2)
        End Get
    End Property

    Public ReadOnly Property Colour4() As String
        Get
            Return _colour(3)
        End Get
    End Property

    Public ReadOnly Property Colour5() As String
        Get
            Return _colour(4)
        End Get
    End Property

    Public ReadOnly Property Colour6() As String
        Get
            Return _colour(5)
        End Get
    End Property

    Public ReadOnly Property Colour7() As String
        Get
            Return _colour(6)
        End Get
    End Property

    Public ReadOnly Property Colour8() As String
        Get
            Return _colour(7)
        End Get
    End Property

    Public ReadOnly Property Colour9() As String
        Get
            Return _colour(8)
        End Get
    End Property

    Public ReadOnly Property Colour10() As String
        Get
            Return _colour(9)
        End Get
    End Property

    Public ReadOnly Property Colour11() As String
        Get
            Return _colour(10)
        End Get
    End Property

    Public ReadOnly Property Colour12() As String
        Get
            Return _colour(11)
        End Get
    End Property

    Public ReadOnly Property Colour13() As String
        Get
            Return _colour(12)
        End Get
    End Property

    Public ReadOnly Property Colour14() As String
        Get
            Return _colour(13)
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless the list's fifteenth item matched a colour case.
    ''' </summary>
    Public ReadOnly Property Colour15() As String
        Get
            Return _colour(14)
        End Get
    End Property
#End Region


End Class
