''' <summary>
''' A player's alert limits: minutes on the field, and a share of the time played, that raise an
''' alert or a warning. A limit is reached when the value is at or above it; a
''' limit of 0 is not set and never reached.
''' </summary>
Public Class PlayerAlertSettings

#Region "Properties"
    Public Property MinutesAlert As Integer
    Public Property MinutesWarning As Integer
    Public Property PercentAlert As Integer
    Public Property PercentWarning As Integer
#End Region

#Region "Public Functions"

    Public Function IsMinutesAlert(ByVal seconds As Integer) As Boolean
        Return IsReached(seconds, MinutesAlert * 60)
    End Function

    Public Function IsMinutesWarning(ByVal seconds As Integer) As Boolean
        Return IsReached(seconds, MinutesWarning * 60)
    End Function

    Public Function IsPercentAlert(ByVal percent As Integer) As Boolean
        Return IsReached(percent, PercentAlert)
    End Function

    Public Function IsPercentWarning(ByVal percent As Integer) As Boolean
        Return IsReached(percent, PercentWarning)
    End Function

#End Region

    Private Function IsReached(ByVal value As Integer, ByVal limit As Integer) As Boolean
        Return limit > 0 AndAlso value >= limit
    End Function

End Class

''' <summary>
''' The whole-match limits, and through Quarter(q) those of quarters 1 to 4.
''' </summary>
Public Class PlayerSettings
    Inherits PlayerAlertSettings

    Private ReadOnly _quarter() As PlayerAlertSettings = {New PlayerAlertSettings, New PlayerAlertSettings, New PlayerAlertSettings, New PlayerAlertSettings}

    Public ReadOnly Property Quarter(ByVal q As Integer) As PlayerAlertSettings
        Get
            Return _quarter(q - 1)
        End Get
    End Property

End Class
