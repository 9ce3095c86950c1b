''' <summary>
''' Holds the process-wide order list and lazily loaded settings: the app configuration is fetched
''' on first read, and ObdeVia is built once from its token.
''' </summary>
Public Module GlobalConfig
    Property ListaPedido As New List(Of PedidoDaLista)
    Dim AppOnlineBLL As AppOnlineBLL = New AppOnlineBLL
    Dim _appOnline As ClassApp

    ReadOnly Property AppOnline As ClassApp
        Get
            ' A Nothing result is not remembered, so the next read fetches again.
            If IsNothing(_appOnline) Then
                _appOnline = AppOnlineBLL.GetConfigApp
            End If
            Return _appOnline
        End Get
    End Property

    Dim _obdeVia As DorleRel
    ReadOnly Property ObdeVia As DorleRel
        Get
            If IsNothing(_obdeVia) Then
                If IsNothing(_appOnline) Then
                    _appOnline = AppOnlineBLL.GetConfigApp
                End If
                ' A blank token returns Nothing without caching, so later reads check again.
                If String.IsNullOrWhiteSpace(AppOnline?.Token) Then
                    Return Nothing
                Else
                    _obdeVia = New DorleRel(_appOnline.Token)
                End If
            End If
            Return _obdeVia
        End Get
    End Property
End Module
