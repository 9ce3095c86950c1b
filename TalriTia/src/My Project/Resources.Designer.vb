Namespace My.Resources

    ''' <summary>
    ''' The program's own resources, from Resources.resx: the logo on the main window.
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TalriTia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property logoizap() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logoizap"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
