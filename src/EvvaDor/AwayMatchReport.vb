' Holds one cell of a match report: a header and value for a player or for a whole team. The text
' colours are taken from the given strings by trimming them, and a row colour is chosen from the
' ID. The parameterless constructor with the setters lets a caller fill the object field by field
' instead.
Namespace EvvaDor
Public Class AwayMatchReport

#Region "Declarations"

    Private _id As String
    Private _number As String
    Private _name As String
    Private _header As String
    Private _value As String
    Private _backColour As String
    Private _foreColour As String
    Public ReadOnly Property b As String
        Get
            Return ""
        End Get
    End Property
#End Region

#Region "Constructors"

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Player row: the ID and number come from the player, and the name is written as last name,
    ''' first name.
    ''' </summary>
    Public Sub New(ByVal player As FTLibrary.Player, ByVal header As String, ByVal value As String, ByVal backColour As String, ByVal foreColour As String)
        _id = player.ID
        _number = player.Number
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _header = header
        _value = value
        ' Keeps the text between the first seven characters and the last one; for example, a
        ' 12-character string yields characters 7 to 10. Input shorter than eight characters makes
        ' Substring throw, and exactly eight characters gives an empty string.
        _backColour = backColour.Substring(7, backColour.Length - 8)
        _foreColour = foreColour.Substring(7, foreColour.Length - 8)
    End Sub
    ''' <summary>
    ''' Team row: Number stays Nothing, and an ID of Home or Away selects a team colour in
    ''' MainBackColour.
    ''' </summary>
    Public Sub New(ByVal id As String, ByVal team As String, ByVal header As String, ByVal value As String, ByVal backColour As String, ByVal foreColour As String)
        _id = id
        _name = team
        _header = header
        _value = value
        _backColour = backColour.Substring(7, backColour.Length - 8)
        _foreColour = foreColour.Substring(7, foreColour.Length - 8)
    End Sub

#End Region

#Region "Properties"

    Public Property ID() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property
    Public Property Number() As String
        Get
            Return _number
        End Get
        Set(ByVal value As String)
            _number = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public ReadOnly Property MainBackColour() As String
        Get
            ' Home and Away give team colours; any other ID, such as a player's, gives AliceBlue.
            Select Case _id
                Case "Home"
                    Return "LightBlue"
                Case "Away"
                    Return "LightPink"
                Case Else
                    Return "AliceBlue"
            End Select
        End Get
    End Property
    Public ReadOnly Property MainForeColour() As String
        Get
            ' All three branches return Black.
            Select Case _id
                Case "Home"
                    Return "Black"
                Case "Away"
                    Return "Black"
                Case Else
                    Return "Black"
            End Select
        End Get
    End Property
    Public Property Header() As String
        Get
            Return _header
        End Get
        Set(ByVal value As String)
            _header = value
        End Set
    End Property
    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property
    Public Property BackColour() As String
        Get
            Return _backColour
        End Get
        Set(ByVal value As String)
            _backColour = value
        End Set
    End Property
    Public Property ForeColour() As String
        Get
            Return _foreColour
        End Get
        Set(ByVal value As String)
            _foreColour = value
        End Set
    End Property

#End Region

End Class
End Namespace
