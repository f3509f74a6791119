Namespace My.Resources

    ''' <summary>
    ''' The strongly typed resources of My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CabineTrack.Zenvilix.Printer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property NorthernApexRFIDLogo255x133() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NorthernApexRFIDLogo255x133"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZenvilixLogoTemp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZenvilixLogoTemp"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
