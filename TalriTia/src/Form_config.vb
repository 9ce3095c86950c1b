' Settings form: loading fills the printer list, then copies saved settings from AppOnlineBLL into
' the controls, but only if the config file exists. Saving writes each setting back as a separate
' ConfigurarAPP call and closes the form. Both handlers map the roll width to the two radio
' buttons by the same values.
Imports System.IO
Imports System.Reflection

Public Class Form_config
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click


        Dim oAppOnlineBLL As New AppOnlineBLL

        Try

            '' token
            oAppOnlineBLL.ConfigurarAPP("Token", txtToken.Text)


            '' impressora
            If Not String.IsNullOrWhiteSpace(ComboImpressoras.Text) Then
                oAppOnlineBLL.ConfigurarAPP("Impressora", ComboImpressoras.Text)
            End If

            '' vias
            If IsNumeric(txtVias.Text) Then
                oAppOnlineBLL.ConfigurarAPP("Vias", txtVias.Text)
            End If

            '' tamanho fonte
            If IsNumeric(txtTamanhoFonte.Text) Then
                oAppOnlineBLL.ConfigurarAPP("TamanhoFonte", txtTamanhoFonte.Text)
            Else
                ' A non-numeric font size is saved as "10", whereas a non-numeric Vias is simply
                ' not written.
                oAppOnlineBLL.ConfigurarAPP("TamanhoFonte", "10")
            End If

            '' bobina
            If bobina80.Checked Then
                ' The 80 mm option is stored as 75 and any other choice as 57; the load handler
                ' checks only for 75.
                oAppOnlineBLL.ConfigurarAPP("TamanhoBobina", "75")
            Else
                oAppOnlineBLL.ConfigurarAPP("TamanhoBobina", "57")
            End If


            MsgBox("Configuração salva com sucesso!", MsgBoxStyle.Information, "App Online")

            Me.Close()

        Catch ex As Exception
            ' A failing call stops the remaining writes, so earlier keys may already be saved
            ' while the form stays open.
            MsgBox(MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try

    End Sub
    Private Sub Form_config_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim oBaseImpressao As New BaseImpressao


        ' The list is bound before the saved printer name is applied to ComboImpressoras.Text.
        ComboImpressoras.DataSource = oBaseImpressao.ImpressorasInstaladas()


        Dim arquivoConfig As String = "C:/DorleRel/apponline.config"

        ' Without this file GetConfigApp is not called and the controls keep their default values.
        If File.Exists(arquivoConfig) Then
            Dim oAppOnlineBLL As New AppOnlineBLL
            Dim oConfig As AppOnline = oAppOnlineBLL.GetConfigApp()
            txtToken.Text = oConfig.Token
            ComboImpressoras.Text = oConfig.Impressora
            txtVias.Text = CStr(oConfig.Vias)
            txtTamanhoFonte.Text = CStr(oConfig.TamanhoFonte)

            If oConfig.TamanhoBobina = 75 Then
                bobina80.Checked = True
            Else
                bobina57.Checked = True
            End If


        End If

    End Sub
End Class
