' Reads and writes the settings kept in apponline.config under c:/DorleRel, loading that file
' through AppOnlineConfig.CreateOrLoad on every call. GetConfigApp turns the appSettings entries
' into an AppOnline object. When TamanhoFonte is absent, it first seeds TamanhoFonte and
' TamanhoBobina through ConfigurarAPP, then reloads. ConfigurarAPP replaces one key and saves the
' file immediately, so each call is a separate write.
Imports System.Configuration 'adicione essa biblioteca
Imports System.IO

Public Class AppOnlineBLL
    Public Function GetConfigApp() As AppOnline

        ' abra a configuração como um objeto de configuração, como o exemplo:
        Dim config As Configuration = AppOnlineConfig.CreateOrLoad(System.IO.Path.Combine("c:/DorleRel", "apponline.config"))
        Try


            If IsNothing(config.AppSettings.Settings.Item("TamanhoFonte")) Then
                ConfigurarAPP("TamanhoFonte", "10")
                ConfigurarAPP("TamanhoBobina", "75")

                ' The object loaded earlier was read before the two saves and would still lack the
                ' new keys.
                config = AppOnlineConfig.CreateOrLoad(System.IO.Path.Combine("c:/DorleRel", "apponline.config"))

            End If


            Return New AppOnline With {.Ativo = CBool(config.AppSettings.Settings.Item("Ativo").Value), .App = config.AppSettings.Settings.Item("App").Value, .Token = config.AppSettings.Settings.Item("Token").Value, .Notify = CBool(config.AppSettings.Settings.Item("Notify").Value), .AutoImprimir = CBool(config.AppSettings.Settings.Item("AutoImprimir").Value), .Vias = CShort(config.AppSettings.Settings.Item("Vias").Value),
                    .Impressora = config.AppSettings.Settings.Item("Impressora").Value, .TamanhoFonte = CShort(config.AppSettings.Settings.Item("TamanhoFonte").Value), .TamanhoBobina = CShort(config.AppSettings.Settings.Item("TamanhoBobina").Value)}

        Catch ex As Exception
            ' This catch is reached by a missing key (Item returns Nothing, then .Value fails), by
            ' text that CBool cannot convert, or by a number outside Short range. Callers then
            ' receive Nothing.
            MsgBox("Falha no arquivo de configuração apponline.config " & ex.GetBaseException.ToString, MsgBoxStyle.Critical)
            Return Nothing
        End Try

    End Function
    Public Sub ConfigurarAPP(chave As String, valor As String)
        ' abra a configuração como um objeto de configuração, como o exemplo:
        Dim config As Configuration = AppOnlineConfig.CreateOrLoad(System.IO.Path.Combine("c:/DorleRel", "apponline.config"))

        ' Removing first makes Add create a fresh entry that holds only the trimmed value.
        config.AppSettings.Settings.Remove(chave)
        config.AppSettings.Settings.Add(chave, Trim(valor))
        config.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection("appSettings")

    End Sub

End Class
