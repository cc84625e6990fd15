Imports COMKP1510IN

''' <summary>
''' 001's jobs through COMKP1510IN as its forms call it, on the KP1510-IN clock stand-in.
''' </summary>
Public Class COMKP1510INTestes

    Private ReadOnly m_ambiente As New Ambiente()

    ''' <summary>
    ''' Saves through the same SalvarArquivoConfiguracao the program uses, so each test starts from
    ''' a written file. The key defaults to '1', which the connecting tests rely on.
    ''' </summary>
    Private Sub Configurar(Optional chave As String = "1", Optional ultimoNsr As String = "")
        Dim comunicacao As New COMKP1510IN.COMKP1510IN()
        comunicacao.SalvarArquivoConfiguracao(New COMKP1510IN.COMKP1510IN.DadosConfiguracoes With {
            .EnderecoIp = "localhost", .Porta = 4370, .ChaveDeComunicacao = chave, .CpfResponsavel = "12345678909", .UltimoNsr = ultimoNsr})
    End Sub

    ''' <summary>
    ''' Clock lines are written with '|' for readability and converted to tab-separated lines before
    ''' they reach the clock folder.
    ''' </summary>
    Private Sub Relogio(arquivo As String, ParamArray linhas As String())
        File.WriteAllLines(Path.Combine(m_ambiente.RelogioKP1510IN, arquivo), linhas.Select(Function(l) l.Replace("|", vbTab)))
    End Sub

    ''' <summary>
    ''' Reverses Relogio's conversion so assertions compare '|'-separated text.
    ''' </summary>
    Private Function LerRelogio(arquivo As String) As String
        Return File.ReadAllText(Path.Combine(m_ambiente.RelogioKP1510IN, arquivo)).Replace(vbTab, "|")
    End Function

    <Fact>
    Public Sub ConfiguracoesSalvasVoltamNaLeitura()
        Dim lidas As COMKP1510IN.COMKP1510IN.DadosConfiguracoes = Nothing
        ' Before any configuration is saved, reading reports False.
        Assert.False(New COMKP1510IN.COMKP1510IN().LerArquivoConfiguracao(lidas))

        Configurar(ultimoNsr:="42")

        Assert.True(New COMKP1510IN.COMKP1510IN().LerArquivoConfiguracao(lidas))
        ' CodigoEquipamento is never set by Configurar, yet it comes back as 1. The file checked
        ' below is named with that code padded to six digits.
        Assert.Equal({"localhost", "4370", "1", "12345678909", "42", "1"},
                     {lidas.EnderecoIp, lidas.Porta.ToString(), lidas.ChaveDeComunicacao, lidas.CpfResponsavel, lidas.UltimoNsr, lidas.CodigoEquipamento.ToString()})
        Assert.True(File.Exists(Path.Combine(m_ambiente.Pasta, "000001.cfg")))
    End Sub

    <Fact>
    Public Sub StatusListaOQueORelogioGuarda()
        Configurar()
        Relogio("relogio.txt", "firmware=2.1")
        Relogio("usuarios.txt", "1|Ana|0|0|012345678901||1", "2|Bia|0|14|012345678902||2")
        Relogio("digitais.txt", "1|0|1|T1")

        Using tela As New frmCONFIGURACOES()
            tela.Show()
            ' Selecting the tab and pumping messages lets the page lay out before the bounds
            ' check. The check requires the link and the grid to sit inside the tab's client area.
            tela.tcCONFIGS.SelectedTab = tela.tabSTATUS
            Application.DoEvents()
            Assert.True(tela.tabSTATUS.ClientRectangle.Contains(tela.lnkLISTAR_STATUS.Bounds) AndAlso tela.tabSTATUS.ClientRectangle.Contains(tela.dgvGRADE.Bounds))

            Ambiente.Chamar(tela, "lnkLISTAR_STATUS_LinkClicked", tela.lnkLISTAR_STATUS, Nothing)

            ' '2.1' comes from the firmware line, and the row at index 2 counts the two
            ' usuarios.txt lines. The other values are compared exactly as given.
            Assert.Equal({"2.1", "1", "2", "1", "3000", "100000"}, tela.dgvGRADE.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Valor").Value.ToString()).ToArray())
            Assert.Equal("No. de Usuários cadastrados", tela.dgvGRADE.Rows(2).Cells("Informacao").Value)
        End Using
    End Sub

    <Fact>
    Public Sub DataEHoraVaoParaORelogio()
        Configurar()

        Dim retorno = New COMKP1510IN.COMKP1510IN().EnviarDataHora()

        Assert.False(retorno.Erro, retorno.MensagemErro)
        ' Only the date part is checked, in yyyy-MM-dd form, so the time written to the clock does
        ' not matter.
        Assert.Contains("hora=" & Now.ToString("yyyy-MM-dd"), LerRelogio("relogio.txt"))
    End Sub

    <Fact>
    Public Sub ChaveErradaNaoConecta()
        Configurar(chave:="7")

        Dim retorno = New COMKP1510IN.COMKP1510IN().EnviarDataHora()

        Assert.True(retorno.Erro)
        Assert.Equal("Falha ao conectar com o equipamento.", retorno.MensagemErro)
        ' A failed connection must leave the clock folder untouched, with no relogio.txt created.
        Assert.False(File.Exists(Path.Combine(m_ambiente.RelogioKP1510IN, "relogio.txt")))
    End Sub

    <Fact>
    Public Sub EmpregadorVaiParaORelogio()
        Configurar()
        ' The name and address carry accents. The expected clock line has them without accents, in
        ' the order first field, 14-digit document, CEI, name, address, and the leading '0'
        ' becomes '1'.
        m_ambiente.Escrever("emp_sai.txt", Ambiente.LinhaEmpregador("0", "12345678000199", "Rua São João, 10", "130000000000", "Padaria Pão Bom"))

        Dim retorno = New COMKP1510IN.COMKP1510IN().EnviarEmpregador()

        Assert.False(retorno.Erro, retorno.MensagemErro)
        Assert.Equal("1|12345678000199|130000000000|Padaria Pao Bom|Rua Sao Joao, 10", LerRelogio("empregador.txt").Trim())
    End Sub

    <Fact>
    Public Sub EmpregadorComCeiInvalidoERecusado()
        Configurar()
        ' CEI '100000000004' is refused, while '130000000000' here and an empty CEI in the
        ' scheduled-start test are accepted. A refusal must not create empregador.txt.
        m_ambiente.Escrever("emp_sai.txt", Ambiente.LinhaEmpregador("0", "12345678000199", "Rua A", "100000000004", "Padaria"))

        Dim retorno = New COMKP1510IN.COMKP1510IN().EnviarEmpregador()

        Assert.Equal("O campo CEI do cadastro da empresa não está preenchido corretamente.", retorno.MensagemErro)
        Assert.False(File.Exists(Path.Combine(m_ambiente.RelogioKP1510IN, "empregador.txt")))
    End Sub

    <Fact>
    Public Sub FuncionariosVaoParaORelogio()
        Configurar()
        ' The clock already has user 5 with PIS 555 and one digital for it.
        Relogio("usuarios.txt", "5|Velho Nome|0|0|000000000555||5")
        Relogio("digitais.txt", "5|0|1|T5")
        m_ambiente.Escrever("fun_sai.txt",
                            Ambiente.LinhaFuncionario("7", "José Ícaro", "111", "I"),
                            Ambiente.LinhaFuncionario("8", "Novo Nome", "555", "A"))

        ' Inclusion 7 and alteration 8 are expected to land. The alteration of PIS 555 replaces
        ' the old identificador-5 user and removes its digital. Names lose their accents, PIS is
        ' padded to 12 digits as '000000000111', and the identificador fills both the first and
        ' last fields.
        Call New COMKP1510IN.COMKP1510IN().EnviarFuncionarios()

        Assert.Equal("7|Jose Icaro||0|000000000111||7" & vbLf & "8|Novo Nome||0|000000000555||8", LerRelogio("usuarios.txt").Trim().Replace(vbCrLf, vbLf))
        Assert.Equal("", LerRelogio("digitais.txt").Trim())
        ' envio_ok.txt lists the PIS of each employee sent, in the same 12-digit form.
        Assert.Equal({"000000000111", "000000000555"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "envio_ok.txt")))
        Assert.Contains("Funcionários enviados com êxito", m_ambiente.Ler("log.txt"))
    End Sub

    <Fact>
    Public Sub FuncionariosSemPisOuComIdentificadorDeOutroNaoVao()
        Configurar()
        Relogio("usuarios.txt", "5|Velho|0|0|000000000555||5", "9|Outro|0|0|000000000999||9")
        ' fun_sai.txt holds one line without PIS and an alteration giving PIS 555 identificador 9,
        ' which another PIS already uses. It also holds a new employee on identificador 9 and ten
        ' more on 9. That makes twelve refusals, more than the ten the log shows, so the log ends
        ' with the truncation message.
        m_ambiente.Escrever("fun_sai.txt",
                            {Ambiente.LinhaFuncionario("3", "Sem Pis", "", "I"),
                             Ambiente.LinhaFuncionario("9", "Velho", "555", "A"),
                             Ambiente.LinhaFuncionario("9", "Maria", "222", "I")}.Concat(
                            Enumerable.Range(1, 10).Select(Function(i) Ambiente.LinhaFuncionario("9", "Outra " & i, "70" & i, "I"))).ToArray())

        Call New COMKP1510IN.COMKP1510IN().EnviarFuncionarios()

        ' Since every line fails, usuarios.txt must stay exactly as written and the success line
        ' must be absent from the log.
        Assert.Equal("5|Velho|0|0|000000000555||5" & vbLf & "9|Outro|0|0|000000000999||9", LerRelogio("usuarios.txt").Trim().Replace(vbCrLf, vbLf))
        Dim log = m_ambiente.Ler("log.txt")
        Assert.Contains("Alguns funcionários não possuem PIS e por isso não foram enviados.", log)
        Assert.Contains("Não foi possível Incluir o funcionário 'Maria'. Verifique se seus dados estão corretos.", log)
        Assert.EndsWith("Existem mais funcionários que não puderam ser enviados, porém, só serão exibidos os 10 primeiros.", log.TrimEnd())
        Assert.DoesNotContain("Funcionários enviados com êxito", log)
    End Sub

    <Fact>
    Public Sub EnvioEmCursoDesabilitaOsOutrosEnvios()
        Configurar()
        m_ambiente.Escrever("fun_sai.txt", Ambiente.LinhaFuncionario("7", "Ana", "111", "I"))
        COMKP1510IN.ModPublico.Silence = False
        Dim estados As New List(Of String)

        Using tela As New frmENVIAR()
            tela.Show()
            ' The delegate is queued on the form's message loop and can run only while the handler
            ' below pumps messages mid-send. The single expected entry shows the communication
            ' panel visible and both other links disabled at that moment. An empty list would mean
            ' nothing was pumped.
            tela.BeginInvoke(New MethodInvoker(Sub() estados.Add($"enviando:{tela.pnlCOMUNICACAO.Visible} links:{tela.lnkENVIAR_DATA_HORA.Enabled OrElse tela.lnkENVIAR_EMPRESA.Enabled}")))
            Ambiente.Chamar(tela, "lnkENVIAR_FUNCIONARIOS_LinkClicked", tela.lnkENVIAR_FUNCIONARIOS, Nothing)
        End Using

        Assert.Equal({"enviando:True links:False"}, estados)
    End Sub

    <Fact>
    Public Sub RecebimentoNaoRecomecaQuandoAJanelaVoltaAAtivar()
        Configurar()
        Relogio("marcacoes.txt", "1|012345678901|2026-03-04 07:00:00")
        Dim tela As New frmRECEBER()
        ' OnActivated is protected, so it is invoked through reflection to make the window act as
        ' if it became active again.
        Dim ativar As Action = Sub() GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tela, {EventArgs.Empty})
        tela.Show()
        ' One activation is queued and a second runs immediately. The queued one fires only when
        ' messages are pumped, during or after the first receive.
        tela.BeginInvoke(ativar)

        ativar()

        ' Exactly one success line in log.txt shows that the repeated activation did not start a
        ' second receive.
        Assert.Single(File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "log.txt")), Function(l) l.Contains("Recebimento dos dados concluído com sucesso"))
    End Sub

    <Fact>
    Public Sub MarcacoesVaoParaRegistrosDesdeOUltimoNsr()
        Configurar(ultimoNsr:="2")
        ' With UltimoNsr '2', records 1 and 2 are skipped. Record 3 becomes '000000003', then '3',
        ' date '05032026', time '0809' with the seconds dropped, then the PIS padded to
        ' '012345678902'.
        Relogio("marcacoes.txt", "1|012345678901|2026-03-04 07:00:00", "2|012345678901|2026-03-04 12:00:00", "3|012345678902|2026-03-05 08:09:10")

        Dim retorno = New COMKP1510IN.COMKP1510IN().ReceberMarcacoes()

        Assert.False(retorno.Erro, retorno.MensagemErro)
        Assert.Equal({"0000000033050320260809012345678902"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "registros.txt")))
        Dim lidas As COMKP1510IN.COMKP1510IN.DadosConfiguracoes = Nothing
        Call New COMKP1510IN.COMKP1510IN().LerArquivoConfiguracao(lidas)
        ' The saved UltimoNsr advances to the last NSR written.
        Assert.Equal("3", lidas.UltimoNsr)
    End Sub

    <Fact>
    Public Sub DigitaisDoRelogioSaoListadas()
        Configurar()
        Relogio("usuarios.txt", "1|Ana|0|0|012345678901||1")
        ' digitais.txt holds no name, so the employee's name has to come from the matching
        ' usuarios.txt line. Finger 3 is read into Dedo.
        Relogio("digitais.txt", "1|3|1|TEMPLATE-ANA")
        Dim funcionarios As List(Of Funcionario) = Nothing

        Dim retorno = New COMKP1510IN.COMKP1510IN().ReceberBiometrias(funcionarios)

        Assert.False(retorno.Erro, retorno.MensagemErro)
        Dim digital = Assert.Single(Assert.Single(funcionarios).Digitais)
        Assert.Equal({"1", "Ana", "3", "TEMPLATE-ANA"}, {funcionarios(0).NumeroIdentificador, funcionarios(0).Nome, digital.Dedo.ToString(), digital.Template})
    End Sub

    <Fact>
    Public Sub DigitaisEnviadasEApagadasNoRelogio()
        Configurar()
        Relogio("usuarios.txt", "1|Ana|0|0|012345678901||1")
        Dim ana As New Funcionario With {.NumeroIdentificador = "1", .Digitais = New List(Of Digital) From {New Digital With {.Dedo = 2, .Flag = 1, .Template = "T2"}}}

        Assert.False(New COMKP1510IN.COMKP1510IN().EnviarBiometrias({ana}.ToList()).Erro)
        ' The written line is identificador, Dedo, Flag and Template in that order.
        Assert.Equal("1|2|1|T2", LerRelogio("digitais.txt").Trim())

        Assert.False(New COMKP1510IN.COMKP1510IN().ApagarBiometrias({ana}.ToList()).Erro)
        ' ApagarBiometrias with the same employee removes the line again, leaving the file empty.
        Assert.Equal("", LerRelogio("digitais.txt").Trim())
    End Sub

    <Fact>
    Public Sub ApagarNoRelogioDepoisDeListagemCanceladaSoApagaOQueAGradeMostra()
        Configurar()
        Relogio("usuarios.txt", "1|Ana|0|0|012345678901||1")
        Relogio("digitais.txt", "1|0|1|TA")

        Using tela As New frmMAN_DIGITAIS()
            tela.Show()
            tela.btnLISTAR.PerformClick()
            ' The first listing saw only identificador 1. The clock now also holds identificador 2
            ' and its digital.
            Relogio("usuarios.txt", "1|Ana|0|0|012345678901||1", "2|Bia|0|0|012345678902||2")
            Relogio("digitais.txt", "1|0|1|TA", "2|0|1|TB")
            ' m_cancelou is set before the second listing, so that listing is expected to leave
            ' the grid as the first one filled it. The Sleep gives it time to finish.
            Ambiente.Atribuir(tela, "m_cancelou", True)
            tela.btnLISTAR.PerformClick()
            Threading.Thread.Sleep(1000)

            tela.btnMARCAR_EQUIP.PerformClick()
            ' Marking everything and deleting on the clock must remove only the digital the grid
            ' shows, so identificador 2's line remains.
            tela.btnAPAGAR_EQUIP.PerformClick()
        End Using

        Assert.Equal("2|0|1|TB", LerRelogio("digitais.txt").Trim())
    End Sub

    <Fact>
    Public Sub DigitaisDeIdentificadorQueORelogioNaoTemFalham()
        Configurar()
        Dim ninguem As New Funcionario With {.NumeroIdentificador = "4", .Digitais = New List(Of Digital) From {New Digital With {.Dedo = 0, .Flag = 1, .Template = "T"}}}

        Dim retorno = New COMKP1510IN.COMKP1510IN().EnviarBiometrias({ninguem}.ToList())

        ' Identificador 4 is absent from usuarios.txt, so sending its digital fails with exactly
        ' this message.
        Assert.Equal("Falha ao enviar digitais - 1.", retorno.MensagemErro)
    End Sub

    <Fact>
    Public Sub InicioComAgendamentosEnviaSemCliqueERegistraNoLog()
        Configurar()
        m_ambiente.Escrever("emp_sai.txt", Ambiente.LinhaEmpregador("0", "12345678000199", "Rua A", "", "Padaria"))
        m_ambiente.Escrever("fun_sai.txt", Ambiente.LinhaFuncionario("7", "Ana", "111", "I"))

        ' These arguments start three jobs with no click. The log and usuarios.txt are read right
        ' after, and the empty CEI in emp_sai.txt is accepted.
        m_ambiente.IniciarPrograma("COMKP1510IN.exe", "1 ENV /DataHora /empregador /lista")

        Dim log = m_ambiente.Ler("log.txt")
        Assert.Contains("Data e Hora enviados com sucesso.", log)
        Assert.Contains("Empresa enviada com sucesso.", log)
        Assert.Contains("Funcionários enviados com êxito", log)
        Assert.Contains("7|Ana||0|000000000111||7", LerRelogio("usuarios.txt"))
    End Sub

End Class
