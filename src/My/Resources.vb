Namespace My.Resources
    ''' <summary>
    ''' Reads the project's resources from My\Resources.resx.
    ''' </summary>
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("Styler.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property Styler() As Global.System.Drawing.Icon
            Get
                Return CType(resourceMan.GetObject("Styler"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
