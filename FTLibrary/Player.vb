''' <summary>
''' A player of the club, as the squad list holds them.
''' </summary>
Public Class Player

#Region "Properties"

    Public Property ID As Integer
    Public Property Number As String
    Public Property FirstName As String
    Public Property LastName As String

    ''' <summary>
    ''' The first letter of the first name, or an empty string when there is none.
    ''' </summary>
    Public ReadOnly Property FirstInitial As String
        Get
            Return Left(FirstName, 1)
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' In_Code_Name gives "LastName, FirstName", the form every report row uses. showNumber puts
    ''' the number in front, so 12 Ann Smith gives "12 Smith, Ann".
    ''' </summary>
    Public Function FullName(ByVal nameType As PlayerNameType, ByVal showNumber As Boolean) As String
        Dim name As String = String.Empty
        If nameType = PlayerNameType.In_Code_Name Then
            name = String.Format("{0}, {1}", LastName, FirstName)
        End If
        If showNumber Then
            name = String.Format("{0} {1}", Number, name)
        End If
        Return name
    End Function

#End Region

End Class
