Imports System.Threading

Public Class frmENVIAR

    Dim m_traducao As New Secullum.Traducao.Traducao
    Dim m_comunicacao As COMKP1510IN

    Private Sub frmENVIAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CentralizaObjeto(pnlCOMUNICACAO, Me)

        ' Cria instancia para comunicação com o equipamento
        m_comunicacao = New COMKP1510IN

        ' Executar agendamentos
        If AgendDataHora Then EnviarDataHora()
        If AgendEmpregador Then EnviarEmpresa()
        If AgendLista Then EnviarFuncionarios()

        ' Execução silenciosa
        If Silence Then
            ' Reached only after every scheduled send has finished, so silent mode never closes
            ' the window mid-send.
            Close()
        End If

    End Sub

    Private Sub lnkENVIAR_DATA_HORA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkENVIAR_DATA_HORA.LinkClicked

        EnviarDataHora()

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Close()

    End Sub

    Private Sub lnkENVIAR_FUNCIONARIOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkENVIAR_FUNCIONARIOS.LinkClicked

        EnviarFuncionarios()

    End Sub

    Private Sub btnCANCELAR_COMUNICACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMUNICACAO.Click

        ' Only raises a flag on the communication object; the wait loop still runs until the
        ' worker thread ends.
        m_comunicacao.Cancelar = True

    End Sub

    Private Sub lnkENVIAR_EMPRESA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkENVIAR_EMPRESA.LinkClicked

        EnviarEmpresa()

    End Sub

    Private Sub EnviarDataHora()

        pnlCOMUNICACAO.Visible = True
        pnlCOMUNICACAO.BringToFront()
        ' The links are disabled while the loop below pumps messages, so no link can start a
        ' second send.
        SecPANEL1.Enabled = False

        ' A comunicação é executada dentro de uma thread para 
        ' não travar a tela e permitir cancelar a mesma.
        Dim threadEnvio As New Thread(Sub()
                                          Dim retorno As COMKP1510IN.RetornoComunicacao = m_comunicacao.EnviarDataHora

                                          If retorno.Erro Then
                                              ' Quando existir erro exibe o mesma
                                              Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
                                          Else
                                              ' Mensagem de sucesso
                                              Mensagem(m_traducao.TraduzPalavra("Data e Hora enviados com sucesso.", False, False, ""), MsgBoxStyle.Information)
                                          End If
                                      End Sub)
        threadEnvio.Start()

        ' Pumping messages while the worker runs keeps the window responsive so the cancel button
        ' can be clicked, yet this method does not return until the send has finished.
        While threadEnvio.IsAlive
            Thread.Sleep(10)
            Application.DoEvents()
        End While

        ' Restored only after the worker thread has ended.
        SecPANEL1.Enabled = True
        pnlCOMUNICACAO.Visible = False
    End Sub

    Private Sub EnviarEmpresa()

        pnlCOMUNICACAO.Visible = True
        pnlCOMUNICACAO.BringToFront()
        SecPANEL1.Enabled = False

        ' A comunicação é executada dentro de uma thread para 
        ' não travar a tela e permitir cancelar a mesma.
        Dim threadEnvio As New Thread(Sub()

                                          Dim retorno As COMKP1510IN.RetornoComunicacao = m_comunicacao.EnviarEmpregador

                                          If retorno.Erro Then
                                              ' Quando existir erro exibe o mesma
                                              Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
                                          Else
                                              ' Mensagem de sucesso
                                              Mensagem(m_traducao.TraduzPalavra("Empresa enviada com sucesso.", False, False, ""), MsgBoxStyle.Information)
                                          End If
                                      End Sub)
        threadEnvio.Start()

        While threadEnvio.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        SecPANEL1.Enabled = True
        pnlCOMUNICACAO.Visible = False

    End Sub

    Private Sub EnviarFuncionarios()

        pnlCOMUNICACAO.Visible = True
        pnlCOMUNICACAO.BringToFront()
        SecPANEL1.Enabled = False

        ' A comunicação é executada dentro de uma thread para 
        ' não travar a tela e permitir cancelar a mesma.
        Dim threadEnvio As New Thread(Sub()
                                          ' Unlike the other sends, no result is read here and no
                                          ' message is shown.
                                          m_comunicacao.EnviarFuncionarios()
                                      End Sub)
        threadEnvio.Start()

        While threadEnvio.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        SecPANEL1.Enabled = True
        pnlCOMUNICACAO.Visible = False

    End Sub

End Class
