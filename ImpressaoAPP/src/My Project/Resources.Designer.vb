Namespace My.Resources

    ''' <summary>
    ''' The program's own resources, from Resources.resx: the bell rung for each new order.
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ImpressaoAPP.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Bell() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Bell")
            End Get
        End Property
    End Module
End Namespace
