' A settings form for the equipment connection: on load it fills the text boxes from the
' configuration file read through COMKP1510IN, or puts in a default key and port when that read
' fails. Saving validates the port, copies the fields into a DadosConfiguracoes and writes it
' back. Both the status listing and the conclude button save first. The status listing fetches
' data on a worker thread and updates the grid through Invoke while the UI thread keeps pumping
' messages.
Imports System.Threading
Public Class frmCONFIGURACOES

#Region "Atributos"

    ''' <summary>
    ''' Created in the Load handler, so saving and status listing depend on Load having run first.
    ''' </summary>
    Private m_comunicacao As COMKP1510IN

#End Region

#Region "Funções/Rotinas"

    'esta rotina serve para consistir os dados dos campos
    Private Function ConsistirDados() As Boolean

        Dim lPorta As Integer
        ' Accepts only whole numbers from 1 to 65535; for example "0", "70000" or "abc" are
        ' rejected, "4370" passes. The CInt conversion when saving relies on this check having
        ' passed.
        If Integer.TryParse(txtPORTA.Text, lPorta) = False OrElse lPorta < 1 OrElse lPorta > UShort.MaxValue Then
            ModPublico.Mensagem("Preencha a Porta TCP corretamente", MsgBoxStyle.Exclamation)
            txtPORTA.Focus()
            Return False
        End If

        Return True

    End Function

    'esta rotina serve para salvar as configurações do equipamento
    Private Function SalvarConfiguracoes() As Boolean

        If ConsistirDados() = True Then

            Dim dadosConfiguracoes As New COMKP1510IN.DadosConfiguracoes

            With dadosConfiguracoes

                .EnderecoIp = txtENDERECO_IP.Text
                .Porta = CInt(txtPORTA.Text)
                ' Every save writes equipment code 1, whatever the form shows.
                .CodigoEquipamento = 1
                .ChaveDeComunicacao = txtCHAVE_COMUNICACAO.Text
                .CpfResponsavel = txtCPF_RESPONSAVEL.Text
                .UltimoNsr = txtULTIMO_NSR.Text
            End With

            Return m_comunicacao.SalvarArquivoConfiguracao(dadosConfiguracoes)
        End If

        Return False
    End Function

#End Region

#Region "EVENTOS"

    Private Sub frmCONFIGURACOES_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ModPublico.CentralizaObjeto(pnlCOMUNICACAO, Me)
        m_comunicacao = New COMKP1510IN
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\zkemkeeper.dll")
        Dim version As String = fvi.FileVersion
        ' The file version's spaces are removed and it is split on commas, and the parts become
        ' the format arguments. For example "1, 2, 3, 4" gives {"1","2","3","4"}, filling
        ' placeholders {0} to {3} in the label's design-time text.
        lblVERSAO.Text = String.Format(lblVERSAO.Text, version.Replace(" ", "").Split(","c))

        Dim dadosConfiguracoes As COMKP1510IN.DadosConfiguracoes = Nothing

        If m_comunicacao.LerArquivoConfiguracao(dadosConfiguracoes) = True Then

            With dadosConfiguracoes
                txtENDERECO_IP.Text = .EnderecoIp
                txtPORTA.Text = .Porta.ToString()
                txtCHAVE_COMUNICACAO.Text = .ChaveDeComunicacao
                txtCPF_RESPONSAVEL.Text = .CpfResponsavel
                txtULTIMO_NSR.Text = .UltimoNsr.ToString()
            End With
        Else
            ' Defaults used when the configuration file cannot be read.
            txtCHAVE_COMUNICACAO.Text = "1"
            txtPORTA.Text = "4370"

        End If

    End Sub

    Private Sub lnkLISTAR_STATUS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLISTAR_STATUS.LinkClicked
        If SalvarConfiguracoes() Then
            pnlCOMUNICACAO.Visible = True
            pnlCOMUNICACAO.BringToFront()

            dgvGRADE.DataSource = Nothing 'ZKEMKEEPER não permite que os cursores estejam abertos ao mesmo tempo.
            ' Disabled because DoEvents in the wait loop below still processes clicks, and a
            ' second click would start another thread.
            lnkLISTAR_STATUS.Enabled = False

            Dim threadStatus As Thread = New Thread(New System.Threading.ThreadStart(Sub()
                                                                                       Dim Dados As DataTable = m_comunicacao.ReceberStatusDoEquipamento()

                                                                                       ' Invoke runs the grid update on the UI thread and
                                                                                       ' blocks the worker until it finishes; the table
                                                                                       ' must have at least two columns.
                                                                                       Me.Invoke(Sub()
                                                                                                     dgvGRADE.DataSource = Dados
                                                                                                     dgvGRADE.Columns(0).HeaderText = "Informação"
                                                                                                     dgvGRADE.Columns(1).HeaderText = "Valor"
                                                                                                 End Sub)

                                                                                       ' An empty table is taken as a communication
                                                                                       ' failure.
                                                                                       If Dados.Rows.Count > 0 Then
                                                                                           ModPublico.Mensagem("Status recebido com êxito.", MsgBoxStyle.Information)
                                                                                       Else
                                                                                           ModPublico.Mensagem("Houve um erro na comunicação.", MsgBoxStyle.Critical)
                                                                                       End If
                                                                                   End Sub))
            threadStatus.Start()
            ' Waiting with DoEvents rather than blocking on the thread keeps the UI thread
            ' processing messages, which the worker's Invoke call needs in order to complete.
            While (threadStatus.IsAlive)

                Application.DoEvents()
                Thread.Sleep(50)
            End While
            lnkLISTAR_STATUS.Enabled = True
            pnlCOMUNICACAO.Visible = False
        End If
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnCONCLUIR.Click
        If SalvarConfiguracoes() Then
            ModPublico.Mensagem("Arquivo de configurações salvo com êxito.", MsgBoxStyle.Information)
            ' Reuses the cancel handler only to close the form; its arguments are not read.
            btnCANCELAR_Click(Nothing, Nothing)
        End If
    End Sub

#End Region

End Class
