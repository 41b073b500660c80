''' <summary>
''' Plain mutable holder for a league name and a team name, set through properties after the
''' parameterless constructor. Both start as empty strings rather than Nothing.
''' </summary>
Public Class TeamHeader
#Region "Declarations"
    Private _league As String = ""
    Private _team As String = ""
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    Public Property League As String
        Get
            Return _league
        End Get
        Set(ByVal value As String)
            _league = value
        End Set
    End Property
    Public Property Team As String
        Get
            Return _team
        End Get
        Set(ByVal value As String)
            _team = value
        End Set
    End Property
#End Region
End Class
