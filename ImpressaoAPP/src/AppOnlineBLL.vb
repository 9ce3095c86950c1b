' Turns the key/value settings in c:/DorleRel/apponline.config into a ClassApp object, and writes
' single keys back. GetConfigApp relies on AppOnlineConfig.CreateOrLoad to create the file or add
' missing keys, may seed the font and paper sizes through ConfigurarAPP, then reads each key by
' the names held in the constants. ConfigurarAPP opens and saves the file by itself, so a
' Configuration loaded before the call does not show its change.
Imports System.Configuration
Imports System.IO
''' <summary>
''' Reads and writes the apponline.config file under c:/DorleRel. The constants are the appSettings
''' key names used in that file.
''' </summary>
Public Class AppOnlineBLL
    ''' <summary>
    ''' Key names go straight to the appSettings collection, so they must match the keys that
    ''' CreateOrLoad writes.
    ''' </summary>
    Public Const ativo As String = "Ativo"
    Public Const App As String = "App"
    Public Const Token As String = "Token"
    Public Const TamanhoFonte As String = "TamanhoFonte"
    Public Const TamanhoBobina As String = "TamanhoBobina"
    Public Const Notify As String = "Notify"
    Public Const AutoImprimir As String = "AutoImprimir"
    Public Const Vias As String = "Vias"
    Public Const Impressora As String = "Impressora"
    Public Const Impressora2 As String = "Impressora2"
    Public Const url_api As String = "URL_API"
    Public Const IdRestaurante As String = "IdRestaurante"
    Public Const ImprimirPedidoPendente As String = "ImprimirPedidoPendente"

    Public Const ImpressaoSimples As String = "ImpressaoSimples"

    Public Const TipoApp As String = "TipoApp"
    Public Function GetConfigApp() As ClassApp
        Dim caminho As String = "c:/DorleRel"

        Dim arquivo As String = "apponline.config"
        Dim config = AppOnlineConfig.CreateOrLoad(Path.Combine(caminho, arquivo))
        Try


            ' A file without TamanhoFonte gets TamanhoFonte=10 and TamanhoBobina=75. Each
            ' ConfigurarAPP call saves the file separately, so config is reloaded afterwards to
            ' see both values.
            If IsNothing(config.AppSettings.Settings(TamanhoFonte)) Then
                ConfigurarAPP(TamanhoFonte, "10")
                ConfigurarAPP(TamanhoBobina, "75")

                config = AppOnlineConfig.CreateOrLoad(Path.Combine(caminho, arquivo))
            End If

            Dim AppOnline As New ClassApp
            ' Keys read without ?. must exist and hold convertible text. A missing key gives a
            ' null reference and text like "yes" fails CBool; both end in the Catch.
            AppOnline.Ativo = CBool(config.AppSettings.Settings(ativo).Value)
            AppOnline.App = config.AppSettings.Settings(App).Value
            AppOnline.Token = config.AppSettings.Settings(Token).Value
            AppOnline.Notify = CBool(config.AppSettings.Settings(Notify).Value)
            AppOnline.AutoImprimir = CBool(config.AppSettings.Settings(AutoImprimir).Value)
            AppOnline.Vias = CShort(config.AppSettings.Settings(Vias).Value)
            AppOnline.Impressora = config.AppSettings.Settings(Impressora).Value
            ' Blank values become an empty string; otherwise commas are stripped, e.g. "HP,1"
            ' becomes "HP1".
            AppOnline.Impressora2 = If(String.IsNullOrWhiteSpace(config.AppSettings.Settings(Impressora2).Value),
                "", config.AppSettings.Settings(Impressora2).Value.Replace(",", ""))
            AppOnline.TamanhoFonte = CShort(config.AppSettings.Settings(TamanhoFonte).Value)
            AppOnline.TamanhoBobina = CShort(config.AppSettings.Settings(TamanhoBobina).Value)
            AppOnline.URL_API = If(String.IsNullOrWhiteSpace(config.AppSettings.Settings(url_api).Value), "", config.AppSettings.Settings(url_api).Value.Replace(",", ""))
            ' CreateOrLoad never writes IdRestaurante, so a missing or blank key reads as 0
            ' instead of failing.
            AppOnline.IdRestaurante = CInt(If(String.IsNullOrWhiteSpace(config.AppSettings.Settings(IdRestaurante)?.Value),
                "0", config.AppSettings.Settings(IdRestaurante).Value))

            ' A key added to an existing file holds an empty string and reads as 0; a newly
            ' created file holds 1.
            AppOnline.TipoApp = CShort(If(String.IsNullOrWhiteSpace(config.AppSettings.Settings(TipoApp)?.Value),
                "0", config.AppSettings.Settings(TipoApp).Value))

            ' AndAlso short-circuits, so a missing or blank key yields False without reaching
            ' CBool.
            AppOnline.ImpressaoSimples = Not String.IsNullOrWhiteSpace(config.AppSettings.Settings(ImpressaoSimples)?.Value) AndAlso
                            CBool(config.AppSettings.Settings(ImpressaoSimples).Value)

            AppOnline.ImprimirPedidoPendente = Not String.IsNullOrWhiteSpace(config.AppSettings.Settings(ImprimirPedidoPendente)?.Value) AndAlso
                            CBool(config.AppSettings.Settings(ImprimirPedidoPendente).Value)


            Return AppOnline
        Catch ex As Exception
            MsgBox("Falha no arquivo de configuração apponline.config " & ex.GetBaseException.ToString, MsgBoxStyle.Critical)

            ' Any read or conversion failure shows a message and returns Nothing, so callers must
            ' check for it.
            Return Nothing
        End Try
    End Function

    Public Sub ConfigurarAPP(ByVal chave As String, ByVal valor As String)
        Dim caminho As String = "c:/DorleRel"
        Dim arquivo As String = "apponline.config"

        Dim config = AppOnlineConfig.CreateOrLoad(Path.Combine(caminho, arquivo))
        ' Removing first lets one call both add a new key and overwrite an existing one with the
        ' trimmed value.
        config.AppSettings.Settings.Remove(chave)

        config.AppSettings.Settings.Add(chave, Trim(valor))
        config.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection("appSettings")
    End Sub
End Class
