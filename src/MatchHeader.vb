''' <summary>
''' Copies a match's display fields into read-only strings once, at construction, for a report
''' header. Changes made to the match afterwards do not show here. The title joins the two team
''' names, home first, as in "A vs. B".
''' </summary>
Public Class MatchHeader
#Region "Declarations"
    Private _league As String
    Private _title As String
    Private _round As String
    Private _matchDate As String
    Private _venue As String
    Private _status As String
#End Region

#Region "Constructors"
    Public Sub New(match As FTLibrary.Match)
        _league = match.League
        _title = String.Format("{0} vs. {1}", match.HomeTeam.Name, match.AwayTeam.Name)
        ' The practice flag takes priority over the cup flag, and the stored round appears only
        ' when neither is set.
        If match.PracticeMatch Then
            _round = "Practice Match"
        ElseIf match.NABCup Then
            _round = "NAB Challenge"
        Else
            _round = match.Round
        End If
        _matchDate = match.MatchDate
        _venue = match.Venue
        _status = match.Status
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property League As String
        Get
            Return _league
        End Get
    End Property
    Public ReadOnly Property Title As String
        Get
            Return _title
        End Get
    End Property
    Public ReadOnly Property Round As String
        Get
            Return _round
        End Get
    End Property
    Public ReadOnly Property MatchDate As String
        Get
            Return _matchDate
        End Get
    End Property
    Public ReadOnly Property Venue As String
        Get
            Return _venue
        End Get
    End Property
    Public ReadOnly Property Status As String
        Get
            Return _status
        End Get
    End Property
#End Region
End Class
