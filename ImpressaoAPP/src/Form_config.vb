''' <summary>
''' Edits the settings of a printing app: loading fills both printer lists with the installed
''' printers and, only if the config file exists, copies the stored settings into the controls.
''' Saving writes each setting back as a key and string value through ConfigurarAPP, replacing
''' non-numeric numbers and mapping options to codes.
''' </summary>
Public Class Form_config
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        Dim APP As New AppOnlineBLL

        Try
            APP.ConfigurarAPP("Token", txtToken.Text)
            ' A blank first printer is not written, so its stored value stays; the second printer
            ' is written even when empty.
            If Not String.IsNullOrWhiteSpace(ComboImpressoras.Text) Then APP.ConfigurarAPP("Impressora", ComboImpressoras.Text)

            APP.ConfigurarAPP("Impressora2", ComboImpressoras2.Text)
            APP.ConfigurarAPP("URL_API", txtURL_Pedido.Text)

            ' Non-numeric input falls back to a default, e.g. "abc" saves Vias as "0";
            ' TamanhoFonte falls back to "10".
            If IsNumeric(txtVias.Text) Then APP.ConfigurarAPP("Vias", txtVias.Text) Else APP.ConfigurarAPP("Vias", "0")
            If IsNumeric(txtTamanhoFonte.Text) Then APP.ConfigurarAPP("TamanhoFonte", txtTamanhoFonte.Text) Else APP.ConfigurarAPP("TamanhoFonte", "10")
            If IsNumeric(txtIDApp.Text) Then APP.ConfigurarAPP("IdRestaurante", txtIDApp.Text) Else APP.ConfigurarAPP("IdRestaurante", "0")
            If chkPedidosPendentes.Checked Then APP.ConfigurarAPP("ImprimirPedidoPendente", "1") Else APP.ConfigurarAPP("ImprimirPedidoPendente", "0")

            ' Only 1 means soltanex; loading shows any other TipoApp value as club.
            If radio_soltanex.Checked Then APP.ConfigurarAPP("TipoApp", "1") Else APP.ConfigurarAPP("TipoApp", "2")
            If chkTipoImpressao.Checked Then APP.ConfigurarAPP("ImpressaoSimples", "1") Else APP.ConfigurarAPP("ImpressaoSimples", "0")
            ' The bobina80 option is stored as 75, and loading checks for 75, so any other stored
            ' value selects bobina57.
            If bobina80.Checked Then APP.ConfigurarAPP("TamanhoBobina", "75") Else APP.ConfigurarAPP("TamanhoBobina", "57")
            MsgBox("Configuração salva com sucesso!", MsgBoxStyle.Information, "App Online")
        Catch ex As Exception
            ' A failure skips the remaining writes, but the earlier ConfigurarAPP calls have
            ' already run.
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try

    End Sub

    Private Sub Form_config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bllimp As New BaseImpressao
        ComboImpressoras.DataSource = bllimp.ImpressorasInstaladas
        ComboImpressoras2.DataSource = bllimp.ImpressorasInstaladas


        ' Without the file, no control is set here, and each combo keeps its bound printer list.
        If IO.File.Exists("C:/DorleRel/apponline.config") Then
            Dim APP As New AppOnlineBLL
            Dim Get_APP As ClassApp = APP.GetConfigApp()
            txtToken.Text = Get_APP.Token
            ComboImpressoras.Text = Get_APP.Impressora
            ComboImpressoras2.Text = Get_APP.Impressora2
            txtVias.Text = Get_APP.Vias
            txtTamanhoFonte.Text = Get_APP.TamanhoFonte
            txtURL_Pedido.Text = Get_APP.URL_API
            txtIDApp.Text = Get_APP.IdRestaurante
            If (Get_APP.TipoApp = 1) Then radio_soltanex.Checked = True Else radio_club.Checked = True
            chkPedidosPendentes.Checked = Get_APP.ImprimirPedidoPendente
            chkTipoImpressao.Checked = Get_APP.ImpressaoSimples

            If (Get_APP.TamanhoBobina = 75) Then bobina80.Checked = True Else bobina57.Checked = True
        End If

    End Sub
End Class
