Public Class frmCONFIG

#Region "Declarações"

    Private thrRECEBENDO As Threading.Thread
    Private cfg As New ComunicacaoKP1510.stuCONFIGS

#End Region

    Private Sub ColocaDadosConfigs()
        txtNUMERO_SERIE.Text = cfg.NumeroSerie
        txtMAC.Text = cfg.Mac
        txtVERSAO_FIRMWARE.Text = cfg.VersaoFirmware
        txtGATEWAY.Text = cfg.Gateway
    End Sub

    Private Sub ReceberConfigs()

        Try
            'Inicializa as variaveis
            cfg.EnderecoIP = ""
            cfg.Gateway = ""
            cfg.Mac = ""
            cfg.NumeroSerie = ""
            cfg.VersaoFirmware = ""
            cfg.ArquivoTexto = False

            Dim Comunicacao As New ComunicacaoKP1510(txtIP.Text, txtCHAVE.Text, txtPORTA.Text)
            Dim Resultado As ComunicacaoKP1510.ResultadoComunicacao = Comunicacao.RetornaConfigs(cfg)

            Select Case Resultado
                Case ComunicacaoKP1510.ResultadoComunicacao.OK
                    ' Text boxes are filled through Invoke on the form's thread. This runs only on
                    ' OK, so after a failure the boxes keep their previous values.
                    Invoke(New Threading.ThreadStart(AddressOf ColocaDadosConfigs))
                Case Else
                    Mensagem(RetornaMensagemErro(Resultado), MsgBoxStyle.Critical)
            End Select

        Catch ex As Threading.ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click

        'Densabilita e exibe controles referente a thread
        pnlCOMUNICANDO.Visible = True
        btnRECEBER.Enabled = False

        ' The handler does not return until the worker thread ends. DoEvents keeps the window
        ' painting and lets the Cancel button and the Invoke from the worker run while it waits.
        thrRECEBENDO = New Threading.Thread(AddressOf ReceberConfigs)
        thrRECEBENDO.Start()

        'Aguarda a finalização do processo
        While thrRECEBENDO.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While

        ' Cleared so that FormClosing and the cancel button see no running request once the wait
        ' ends.
        thrRECEBENDO = Nothing

        'Habilita e oculta controles referentes a thread
        pnlCOMUNICANDO.Visible = False
        btnRECEBER.Enabled = True

    End Sub

    Private Sub frmCONFIG_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmCONFIG_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Não permite que o formulário seja fechado enquanto houver processamento na thread
        If Not thrRECEBENDO Is Nothing AndAlso thrRECEBENDO.IsAlive Then e.Cancel = True

    End Sub

    Private Sub frmCONFIG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Centraliza o panel no Form
        CentralizaObjeto(pnlCOMUNICANDO, Me)

        ' If loading fails, the fields keep their designer values, such as port 4370.
        If CarregaConfigs() Then

            txtIP.Text = IP
            txtCHAVE.Text = ChaveComu
            txtPORTA.Text = PortaTCP

            'Se o campo chave de comunicação membro estiver preenchida,
            'desmarca o checkbox para mostrar que o sistema está usando uma chave de comunicação diferente da padrão
            If Not String.IsNullOrEmpty(txtCHAVE.Text) Then chkCHAVE_PADRAO.Checked = False

            txtNUMERO_SERIE.Text = NumeroSerie
            txtVERSAO_FIRMWARE.Text = VersaoFirmware
            txtMAC.Text = MAC
            txtGATEWAY.Text = Gateway
            chkARQUIVO_TEXTO.Checked = ArquivoTexto
            txtULT_NSR.Text = UltimoNSRLido

        End If

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        Dim Ult_NSR As ULong = 0

        ' With text-file export checked, the serial number, IP and port are not required, so the
        ' settings can be saved without reading the terminal.
        If Not chkARQUIVO_TEXTO.Checked Then

            'Antes de concluir, verifica se foi recebido os dados do equipamento

            'Verifica se o Número de Série foi preenchido
            If txtNUMERO_SERIE.Text.Trim = "" Then
                Mensagem("Antes de concluir, é necessário receber as configurações do equipamento", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If txtIP.Text.Trim = "" Then
                Mensagem("Preencha o campo IP corretamente", MsgBoxStyle.Exclamation)
                txtIP.Focus()
                Exit Sub
            End If

            If txtPORTA.Text.Trim = "" Then
                Mensagem("Preencha o campo Porta TCP corretamente", MsgBoxStyle.Exclamation)
                txtPORTA.Focus()
                Exit Sub
            End If

        End If

        ' An empty value is accepted. Any other value must parse as an unsigned number, and the
        ' field allows at most 9 digits.
        If Not String.IsNullOrEmpty(txtULT_NSR.Text.Trim) AndAlso Not ULong.TryParse(txtULT_NSR.Text, Ult_NSR) Then
            Mensagem("Preencha o campo Último NSR Lido corretamente", MsgBoxStyle.Exclamation)
            txtULT_NSR.Focus()
            Exit Sub
        End If

        'Atribui os valores digitados para as variaveis públicas de configuração
        IP = txtIP.Text
        ChaveComu = txtCHAVE.Text
        PortaTCP = txtPORTA.Text
        NumeroSerie = txtNUMERO_SERIE.Text
        VersaoFirmware = txtVERSAO_FIRMWARE.Text
        MAC = txtMAC.Text
        Gateway = txtGATEWAY.Text
        UltimoNSRLido = txtULT_NSR.Text
        ArquivoTexto = chkARQUIVO_TEXTO.Checked

        SalvarConfigs()

        Me.Close()

    End Sub

    Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click

        'Cancela a thread
        If Not thrRECEBENDO Is Nothing AndAlso thrRECEBENDO.IsAlive Then
            ' Abort raises ThreadAbortException inside ReceberConfigs, where it is caught and
            ' reported as a cancellation.
            thrRECEBENDO.Abort()
        End If

    End Sub

    Private Sub chkCHAVE_PADRAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCHAVE_PADRAO.CheckedChanged

        'Se estiver marcado a opção CHAVE PADRAO, desabilita o campo chave de comunicação e limpa o conteudo dele
        If chkCHAVE_PADRAO.Checked Then
            txtCHAVE.Enabled = False
            ' The box is cleared so that an empty key is saved, and on the next load "use default"
            ' comes back checked.
            txtCHAVE.Clear()
        Else
            txtCHAVE.Enabled = True
        End If

    End Sub

End Class
