''' <summary>
''' Windows Forms screen that sends the clock date and time, the company record and employee records
''' to a device through ComunicacaoKP1510, or, when ArquivoTexto is set, writes employees to a text
''' file instead. Each send runs on a worker thread kept in thrCOMUNICANDO while the handler that
''' started it polls with DoEvents, the links are disabled and the progress panel is shown; closing
''' is refused while the worker lives, and the cancel button aborts it. Input comes from fixed-width
''' exports fun_sai.txt and emp_sai.txt under AppPath, and the PIS of each employee sent
''' successfully is appended to envio_ok.txt, which Load empties first. In file mode the path is
''' chosen through the purpose panel, then either a save dialog or the removable-drive panel, and is
''' stored in caminhoArquivo before FazerEnvioFuncionarios runs.
''' </summary>
Public Class frmENVIAR

    ''' <summary>
    ''' Worker thread of the send in progress; Nothing when idle. FormClosing and the cancel button
    ''' both check it, and each link handler sets it back to Nothing once the polling loop ends.
    ''' </summary>
    Private thrCOMUNICANDO As System.Threading.Thread
    ''' <summary>
    ''' Target file for file-mode employee export, set by the save dialog or the drive panel.
    ''' EnviarFuncionarios deletes it before the run, so each run rewrites it rather than appending
    ''' to an old file.
    ''' </summary>
    Private caminhoArquivo As String = ""

    Private Sub HabilitaLinks(ByVal Habilitar As Boolean)
        lnkDATA_HORA.Enabled = Habilitar
        lnkEMPRESA.Enabled = Habilitar
        lnkFUNCIONARIOS.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Runs after closing was allowed, which FormClosing only permits when no worker is alive.
    ''' </summary>
    Private Sub frmENVIAR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Cancelling the close while the worker runs keeps the form and its controls alive for the
    ''' worker, whose result messages would otherwise outlive the form.
    ''' </summary>
    Private Sub frmENVIAR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not thrCOMUNICANDO Is Nothing Then
            If thrCOMUNICANDO.IsAlive Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmENVIAR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without the configuration the connection globals (IP, ChaveComu, PortaTCP) are unusable,
        ' so End terminates the whole process rather than only closing this form.
        If Not CarregaConfigs() Then
            Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Exclamation)
            End
        End If

        'deleta o arquivo de envio para nao haver envios de funcionarios repetidos
        Using arquivo As New System.IO.StreamWriter(AppPath & "envio_ok.txt", False, System.Text.Encoding.Default)
            ' Opening with append set to False truncates the file to empty; the Finally block of
            ' EnviarFuncionarios later opens it in append mode, so it accumulates only this
            ' session's PIS values.
            arquivo.Close()
        End Using

        CentralizaObjeto(pnlCOMUNICANDO, Me)
        CentralizaObjeto(pnlSELECIONAR_DRIVE, Me)
        CentralizaObjeto(pnlFINALIDADE_ARQUIVO, Me)

        ' Automatic mode calls the send methods directly on the UI thread, with no worker or
        ' progress panel, and End then terminates the process, so the form is never shown and the
        ' cancel button is never reachable.
        If DataAutomatico Or FuncionariosAutomatico Or HorariosAutomatico Or AcionamentosAutomatico Then
            If DataAutomatico Then
                EnviarDataHora()
            End If
            If FuncionariosAutomatico Then
                EnviarFuncionarios()
            End If
            End
        End If

        ' In file mode only the employee link stays usable. FazerEnvioFuncionarios leaves the
        ' other links' state alone in this mode.
        If ArquivoTexto Then
            lnkDATA_HORA.Enabled = False
            lnkEMPRESA.Enabled = False
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click
        If Not thrCOMUNICANDO Is Nothing Then
            If thrCOMUNICANDO.IsAlive Then
                ' Abort raises ThreadAbortException inside the worker; every Enviar method catches
                ' it and reports a cancellation, and EnviarFuncionarios still runs its Finally
                ' block, recording the PIS values sent before the abort.
                thrCOMUNICANDO.Abort()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. A new communication object is built from the configuration
    ''' globals on each call, so no connection state is kept between sends.
    ''' </summary>
    Private Sub EnviarDataHora()
        Try
            Dim Comunicacao As New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)
            Dim resComu As ComunicacaoKP1510.ResultadoComunicacao = Comunicacao.EnviarDataHora()

            If resComu = ComunicacaoKP1510.ResultadoComunicacao.OK Then
                Mensagem("Data e hora enviada com êxito", MsgBoxStyle.Information)
            Else
                Mensagem(RetornaMensagemErro(resComu), MsgBoxStyle.Critical)
            End If

        Catch ex As System.Threading.ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub lnkDATA_HORA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDATA_HORA.LinkClicked
        HabilitaLinks(False)
        pnlCOMUNICANDO.Visible = True
        thrCOMUNICANDO = New System.Threading.Thread(AddressOf EnviarDataHora)
        thrCOMUNICANDO.Start()
        ' Blocks this handler until the worker ends while DoEvents keeps the window repainting and
        ' the cancel button clickable; the 50 ms sleep stops the loop spinning the CPU. The links
        ' are disabled first so this handler cannot be re-entered from them.
        While thrCOMUNICANDO.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While
        thrCOMUNICANDO = Nothing
        HabilitaLinks(True)
        pnlCOMUNICANDO.Visible = False
    End Sub

    ''' <summary>
    ''' Reads fun_sai.txt as fixed-width records and sends or saves each employee. Any line shorter
    ''' than 102 characters makes Substring throw, which lands in the generic catch and stops the
    ''' run.
    ''' </summary>
    Private Sub EnviarFuncionarios()
        Dim resComu As ComunicacaoKP1510.ResultadoComunicacao
        ' Declared outside the loop, so a code other than I, A or E at position 95 leaves the
        ' value from the previous record.
        Dim tipoAcao As ComunicacaoKP1510.TipoAcaoCadastroFuncionario

        Dim IDs As New List(Of String)
        Try
            Dim comunicacao As New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)
            Dim pisVazio As Boolean = False
            Dim TextoErrosFuncionario As New Text.StringBuilder
            Dim ContadorErrosFuncionario As Integer = 0
            If ArquivoTexto Then
                If System.IO.File.Exists(caminhoArquivo) Then
                    System.IO.File.Delete(caminhoArquivo)
                End If
            End If


            Using ArquivoLeitura As New System.IO.StreamReader(AppPath & "fun_sai.txt", System.Text.Encoding.Default)
                While Not ArquivoLeitura.EndOfStream
                    Dim linha As String = ArquivoLeitura.ReadLine
                    ' Record layout: key at 0-19, name at 24-73, PIS at 74-93, action code at 95,
                    ' password at 96-101. For example, a PIS field holding 123 becomes
                    ' 00000000123.
                    Dim chave As String = TiraZerosEsquerda(linha.Substring(0, 20).Trim)
                    Dim nome As String = linha.Substring(24, 50).Trim
                    Dim pis As String = linha.Substring(74, 20).Trim.PadLeft(11, "0"c)
                    Dim senha As String = TiraZerosEsquerda(linha.Substring(96, 6))
                    ' The PIS is already padded here, so a blank one is all zeros.
                    If Not String.IsNullOrEmpty(TiraZerosEsquerda(pis)) Then
                        Select Case linha.Substring(95, 1)
                            Case "I"
                                tipoAcao = ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Incluir
                            Case "A"
                                tipoAcao = ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Alterar
                            Case "E"
                                tipoAcao = ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Excluir
                        End Select

                        ' In file mode only inclusions and changes are written to the file; an
                        ' exclusion is still sent to the device over the network.
                        If ArquivoTexto And Not tipoAcao = ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Excluir Then
                            resComu = comunicacao.SalvarListaFuncionariosArquivoTexto(nome, chave, pis, caminhoArquivo)
                        Else
                            resComu = comunicacao.EnviarFuncionario(nome, senha, chave, pis, tipoAcao)
                        End If

                        ' These two results are per-employee failures, so the loop goes on with
                        ' the next record; any other failure result leaves the loop.
                        If resComu = ComunicacaoKP1510.ResultadoComunicacao.FalhaExecutarComando Or resComu = ComunicacaoKP1510.ResultadoComunicacao.ParametrosInvalidos Then
                            ' Counter values 0 to 9 each record one message; the failure that
                            ' finds it at 10 appends the overflow notice and sets it to -1, which
                            ' stops further messages and, being nonzero, still makes the summary
                            ' show the list.
                            If ContadorErrosFuncionario >= 10 Then
                                TextoErrosFuncionario.AppendLine()
                                TextoErrosFuncionario.Append("Existem mais funcionários que não puderam ser enviados, porém, só serão exibidos os 10 primeiros.")
                                ContadorErrosFuncionario = -1
                            Else
                                If Not ContadorErrosFuncionario = -1 Then
                                    Select Case tipoAcao
                                        Case ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Incluir
                                            ' linha is reused to hold the verb for the message;
                                            ' the record text is no longer needed for this
                                            ' iteration.
                                            linha = "Incluir"
                                        Case ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Alterar
                                            linha = "Alterar"
                                        Case ComunicacaoKP1510.TipoAcaoCadastroFuncionario.Excluir
                                            linha = "Excluir"
                                    End Select
                                    If resComu = ComunicacaoKP1510.ResultadoComunicacao.FalhaExecutarComando Then
                                        TextoErrosFuncionario.AppendLine(String.Format("Não foi possível {0} o funcionário '{1}'. Verifique se ele já está cadastrado no REP.", linha, nome))
                                    Else
                                        TextoErrosFuncionario.AppendLine(String.Format("Não foi possível {0} o funcionário '{1}'. Verifique se seus dados estão corretos.", linha, nome))
                                    End If
                                    ContadorErrosFuncionario += 1
                                End If
                            End If
                        ElseIf resComu = ComunicacaoKP1510.ResultadoComunicacao.OK Then
                            ' Only successes are collected, so envio_ok.txt never lists an
                            ' employee the device rejected.
                            IDs.Add(pis)
                        Else
                            ' A connection-level failure ends the run, and resComu keeps that
                            ' value for the summary below.
                            Exit While
                        End If
                    Else
                        pisVazio = True
                    End If
                End While

                ArquivoLeitura.Close()
            End Using

            ' resComu holds the result of the last processed record, so a run whose last outcome
            ' was a per-employee failure still gets the summary instead of a communication error;
            ' if no record was processed it keeps its unassigned value.
            If resComu = ComunicacaoKP1510.ResultadoComunicacao.OK Or
                resComu = ComunicacaoKP1510.ResultadoComunicacao.FalhaExecutarComando Or
                resComu = ComunicacaoKP1510.ResultadoComunicacao.ParametrosInvalidos Then
                If pisVazio Then
                    Mensagem("Alguns funcionários não possuem PIS e por isso não foram enviados", MsgBoxStyle.Exclamation)
                End If
                If Not ContadorErrosFuncionario = 0 Then
                    Mensagem(TextoErrosFuncionario.ToString, MsgBoxStyle.Exclamation)
                Else
                    Mensagem("Funcionários enviados com êxito", MsgBoxStyle.Information)
                End If
            Else
                Mensagem(RetornaMensagemErro(resComu), MsgBoxStyle.Critical)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        Finally
            ' Runs on success, error and abort alike, appending in order the PIS of every employee
            ' accepted before the run stopped.
            Using writer As New System.IO.StreamWriter(AppPath & "envio_ok.txt", True, System.Text.Encoding.Default)
                For Each item As String In IDs
                    writer.WriteLine(item)
                Next
                writer.Close()
            End Using
        End Try
    End Sub

    Private Sub lnkFUNCIONARIOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFUNCIONARIOS.LinkClicked
        ' File mode first asks whether to save through a dialog or to a removable drive; the send
        ' starts from those panels' OK buttons.
        If ArquivoTexto Then
            EncheComboDrives()
            pnlFINALIDADE_ARQUIVO.Visible = True
        Else
            FazerEnvioFuncionarios()
        End If
    End Sub
    Private Sub FazerEnvioFuncionarios()
        lnkFUNCIONARIOS.Enabled = False
        ' In file mode the date and company links stay disabled as Load left them, so only the
        ' employee link is toggled around the run.
        If Not ArquivoTexto Then
            HabilitaLinks(False)
        End If
        pnlCOMUNICANDO.Visible = True

        thrCOMUNICANDO = New System.Threading.Thread(AddressOf EnviarFuncionarios)
        thrCOMUNICANDO.Start()
        While thrCOMUNICANDO.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While

        thrCOMUNICANDO = Nothing
        If Not ArquivoTexto Then
            HabilitaLinks(True)
        End If
        lnkFUNCIONARIOS.Enabled = True
        pnlCOMUNICANDO.Visible = False
    End Sub

    ''' <summary>
    ''' Reads only the first line of emp_sai.txt. Layout: type flag at 0 ("1" means an individual),
    ''' CNPJ or CPF at 1-14, address at 71-170, CEI at 271-282, name at 286-435; a shorter line
    ''' makes Substring throw into the generic catch.
    ''' </summary>
    Private Sub EnviarEmpresa()
        Try
            Dim Comunicacao As New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)

            Dim resComu As ComunicacaoKP1510.ResultadoComunicacao
            Dim CEI As String
            Dim CNPJouCPF As String
            Dim Nome As String
            Dim Fisica As Boolean
            Dim Endereco As String


            Using arquivoLeitura As New System.IO.StreamReader(AppPath & "emp_sai.txt", System.Text.Encoding.Default)
                Dim linha As String = arquivoLeitura.ReadLine
                Nome = linha.Substring(286, 150).Trim
                CNPJouCPF = linha.Substring(1, 14).Trim
                CEI = TiraZerosEsquerda(linha.Substring(271, 12).Trim)

                If linha.Substring(0, 1) = "1" Then
                    Fisica = True
                Else
                    Fisica = False
                End If

                Endereco = linha.Substring(71, 100).Trim

                arquivoLeitura.Close()
            End Using

            resComu = Comunicacao.EnviarEmpresa(Nome, Fisica, CNPJouCPF, CEI, Endereco)

            If resComu = ComunicacaoKP1510.ResultadoComunicacao.OK Then
                Mensagem("Empresa enviada com êxito", MsgBoxStyle.Information)
            Else
                Mensagem(RetornaMensagemErro(resComu), MsgBoxStyle.Critical)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub lnkEMPRESA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEMPRESA.LinkClicked
        HabilitaLinks(False)
        pnlCOMUNICANDO.Visible = True
        thrCOMUNICANDO = New System.Threading.Thread(AddressOf EnviarEmpresa)
        thrCOMUNICANDO.Start()
        While thrCOMUNICANDO.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While

        thrCOMUNICANDO = Nothing
        HabilitaLinks(True)
        pnlCOMUNICANDO.Visible = False
    End Sub

    Private Sub btnDRIVE_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_OK.Click
        If cboDRIVE.SelectedIndex < 0 Then
            MsgBox("Você deve selecionar um dispositivo", MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()
            Exit Sub
        End If
        pnlSELECIONAR_DRIVE.Visible = False

        ' The selected value is the drive root, such as E:\, so the path becomes E:\Usuarios.txt;
        ' the returned path already ends with a separator, which the plain concatenation relies
        ' on.
        caminhoArquivo = RetornaDiretorioArquivosPenDrive(cboDRIVE.SelectedValue.ToString) & "Usuarios.txt"

        FazerEnvioFuncionarios()
    End Sub

    ''' <summary>
    ''' Returns its argument unchanged, creating the directory first when it does not exist.
    ''' </summary>
    Private Function RetornaDiretorioArquivosPenDrive(caminhoPenDrive As String) As String
        If Not IO.Directory.Exists(caminhoPenDrive) Then
            IO.Directory.CreateDirectory(caminhoPenDrive)
        End If

        Return caminhoPenDrive
    End Function

    ''' <summary>
    ''' Lists removable drives only, binding the root path as value and a caption as text; a drive
    ''' with an empty label at E:\ shows as "Disco removível (E:)".
    ''' </summary>
    Private Sub EncheComboDrives()
        Dim dt As New DataTable

        dt.Columns.Add("caminho", GetType(String))
        dt.Columns.Add("descricao", GetType(String))

        Dim drives As IO.DriveInfo()
        Dim driveInfo As IO.DriveInfo

        drives = IO.DriveInfo.GetDrives

        For Each driveInfo In drives
            ' Per-drive try keeps one unreadable drive, such as one with no media whose label
            ' cannot be read, from aborting the whole list.
            Try
                If driveInfo.DriveType = IO.DriveType.Removable Then
                    Dim caminho As String = driveInfo.Name
                    Dim letra As String = caminho.Substring(0, 1)
                    Dim caption As String = If(String.IsNullOrEmpty(driveInfo.VolumeLabel), "Disco removível", driveInfo.VolumeLabel)
                    Dim descricao As String = String.Format("{0} ({1}:)", caption, letra)
                    dt.Rows.Add(New Object() {caminho, descricao})
                End If
            Catch ex As Exception

            End Try
        Next
        cboDRIVE.DataSource = dt
        cboDRIVE.DisplayMember = "descricao"
        cboDRIVE.ValueMember = "caminho"

        ' Preselecting the first entry means the OK button's empty-selection check fires only when
        ' no removable drive was found.
        If cboDRIVE.Items.Count > 0 Then
            cboDRIVE.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnFINALIDADE_ARQUIVO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFINALIDADE_ARQUIVO_OK.Click
        pnlFINALIDADE_ARQUIVO.Visible = False
        If optSALVAR_ARQUIVO.Checked Then
            caminhoArquivo = SolicitaCaminhoArquivoDados()

            ' A dismissed dialog returns an empty string, in which case nothing is sent and the
            ' purpose panel stays hidden.
            If Not caminhoArquivo = String.Empty Then
                FazerEnvioFuncionarios()
            End If

        Else
            EncheComboDrives()
            pnlSELECIONAR_DRIVE.Visible = True
            pnlSELECIONAR_DRIVE.BringToFront()
        End If

    End Sub

    Private Function SolicitaCaminhoArquivoDados() As String
        Dim Resultado As String = String.Empty
        ' Invoke runs the dialog on the UI thread and waits, so Resultado is already set by the
        ' closure when the function returns, even if called from a worker.
        Invoke(Sub()
                   Using saveFileDialog1 As New SaveFileDialog()
                       saveFileDialog1.FileName = "Usuarios.txt"
                       saveFileDialog1.Filter = "Arquivos Texto (*.txt)|*.txt| Todos os arquivos (*.*)|*.*"

                       If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                           Resultado = saveFileDialog1.FileName
                       End If
                   End Using
               End Sub)
        Return Resultado
    End Function

    Private Sub btnFINALIDADE_ARQUIVO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFINALIDADE_ARQUIVO_FECHAR.Click
        pnlFINALIDADE_ARQUIVO.Visible = False
    End Sub

    Private Sub btnDRIVE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_FECHAR.Click
        pnlSELECIONAR_DRIVE.Visible = False
    End Sub
End Class
