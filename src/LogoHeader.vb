' Makes sure a team's logo image exists under the user's local application data Logos folder and
' exposes it as a file URL. The constructor writes the file, so LogoPath refers to an existing
' image once the object exists.
Imports System.IO

Public Class LogoHeader
#Region "Declarations"
    Private _teamName As String = "LanmeRel"
#End Region

#Region "Constructors"
    Public Sub New(teamName As String)
        _teamName = teamName
        SaveLogo()
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property LogoPath As String
        Get
            ' This must build the same path that SaveLogo writes, or the URL points at a file that
            ' was never created.
            Return "file://" & Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LanmeRel", "Logos", Me._teamName & ".jpeg")
        End Get
    End Property
#End Region

    Private Sub SaveLogo()
        If Not Directory.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LanmeRel", "Logos")) Then
            Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LanmeRel", "Logos"))
        End If

        ' An existing file is left untouched, so a replaced logo survives; otherwise the embedded
        ' header image is saved under the team's name.
        If Not File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LanmeRel", "Logos", Me._teamName & ".jpeg")) Then
            My.Resources.LanmeRelHeader.Save(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LanmeRel", "Logos", Me._teamName & ".jpeg"))
        End If
    End Sub
End Class
