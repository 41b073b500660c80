Imports System.Drawing

''' <summary>
''' A player as a bench list or a team rotation holds them: the player's MatchID, the running times
''' in seconds at that point, and the colour the rotations report gives them.
''' </summary>
Public Class MatchPlayerExtended
    Public Property MatchID As Integer
    Public Property CurrentTime As Integer
    Public Property QuarterTime As Integer
    Public Property MatchTime As Integer
    Public Property RotationColour As Color
End Class
