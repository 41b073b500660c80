Namespace My.Resources

    ''' <summary>
    ''' The project's embedded resources, read from Resources.resx through one ResourceManager.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("FTReports.Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        ''' <summary>
        ''' The header image that LogoHeader saves as the team logo.
        ''' </summary>
        Friend ReadOnly Property LanmeRelHeader() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LanmeRelHeader"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
