Imports COMKP1510

''' <summary>
''' 002's jobs through ComunicacaoKP1510, modPRINCIPAL and the screens' own code, on the KP1510
''' clock stand-in.
''' </summary>
Public Class COMKP1510Testes

    Private ReadOnly m_ambiente As New Ambiente()

    ''' <summary>
    ''' Sets the shared modPRINCIPAL fields and saves them, then writes 'serie=77' so the clock's
    ''' serial matches NumeroSerie. The key defaults to empty and UltimoNSRLido to '0'.
    ''' </summary>
    Private Sub Configurar(Optional chave As String = "", Optional ultimoNsr As String = "0", Optional arquivoTexto As Boolean = False)
        modPRINCIPAL.IP = "localhost"
        modPRINCIPAL.ChaveComu = chave
        modPRINCIPAL.PortaTCP = "4370"
        modPRINCIPAL.NumeroSerie = "77"
        modPRINCIPAL.UltimoNSRLido = ultimoNsr
        modPRINCIPAL.ArquivoTexto = arquivoTexto
        modPRINCIPAL.SalvarConfigs()
        Relogio("relogio.txt", "serie=77")
    End Sub

    ''' <summary>
    ''' Lines are written as given with '|' separators, unlike the tab-separated form used for the
    ''' other clock folder.
    ''' </summary>
    Private Sub Relogio(arquivo As String, ParamArray linhas As String())
        File.WriteAllLines(Path.Combine(m_ambiente.RelogioKP1510, arquivo), linhas)
    End Sub

    ''' <summary>
    ''' A missing file reads as an empty string, which lets tests assert that nothing was written.
    ''' </summary>
    Private Function LerRelogio(arquivo As String) As String
        Dim caminho = Path.Combine(m_ambiente.RelogioKP1510, arquivo)
        Return If(File.Exists(caminho), File.ReadAllText(caminho).Trim(), "")
    End Function

    Private Shared Function Comunicacao() As ComunicacaoKP1510
        ' Built from the shared modPRINCIPAL values, so Configurar has to run first.
        Return New ComunicacaoKP1510(modPRINCIPAL.IP, modPRINCIPAL.ChaveComu, modPRINCIPAL.PortaTCP)
    End Function

    <Fact>
    Public Sub ConfiguracoesSalvasVoltamComAChaveCifrada()
        modPRINCIPAL.IP = "relogio.local"
        modPRINCIPAL.ChaveComu = "123"
        modPRINCIPAL.PortaTCP = "5000"
        modPRINCIPAL.NumeroSerie = "77"
        modPRINCIPAL.UltimoNSRLido = "15"
        modPRINCIPAL.ArquivoTexto = True
        modPRINCIPAL.SalvarConfigs()
        ' Every field is blanked so CarregaConfigs has to restore each one from the file instead
        ' of leaving the earlier values in place.
        modPRINCIPAL.IP = "" : modPRINCIPAL.ChaveComu = "" : modPRINCIPAL.PortaTCP = "" : modPRINCIPAL.NumeroSerie = "" : modPRINCIPAL.UltimoNSRLido = "" : modPRINCIPAL.ArquivoTexto = False

        Assert.True(modPRINCIPAL.CarregaConfigs())

        Assert.Equal({"relogio.local", "123", "5000", "77", "15", "True"},
                     {modPRINCIPAL.IP, modPRINCIPAL.ChaveComu, modPRINCIPAL.PortaTCP, modPRINCIPAL.NumeroSerie, modPRINCIPAL.UltimoNSRLido, modPRINCIPAL.ArquivoTexto.ToString()})
        Dim arquivo = m_ambiente.Ler("000000001.cfg")
        ' The key is stored as EncryptData('123'), and no line holds the plain '=123'.
        ' CarregaConfigs still returns '123'.
        Assert.Contains("ChaveComunicacao=" & modPRINCIPAL.EncryptData("123"), arquivo)
        Assert.DoesNotContain("=123", arquivo)
    End Sub

    <Fact>
    Public Sub ConfiguracoesRecebidasDoRelogio()
        Relogio("relogio.txt", "serie=00004321", "mac=AA:BB:CC:00:11:22", "firmware=3.2", "gateway=10.1.1.1", "chave=45")
        Dim configuracoes As New ComunicacaoKP1510.stuCONFIGS

        ' The clock's key is 45 and '045' is accepted, so the comparison tolerates the leading
        ' zero. RetornaConfigs fills the structure passed in.
        Dim resultado = New ComunicacaoKP1510("localhost", "045", "4370").RetornaConfigs(configuracoes)

        Assert.Equal(ComunicacaoKP1510.ResultadoComunicacao.OK, resultado)
        Assert.Equal({"00004321", "AA:BB:CC:00:11:22", "3.2", "10.1.1.1"}, {configuracoes.NumeroSerie, configuracoes.Mac, configuracoes.VersaoFirmware, configuracoes.Gateway})
    End Sub

    <Fact>
    Public Sub ChaveErradaEFalhaDeComunicacao()
        Relogio("relogio.txt", "chave=45")

        ' An empty key against the clock's 45 fails. RetornaMensagemErro turns the result into the
        ' generic failure text, and relogio.txt gets no hora line.
        Dim resultado = New ComunicacaoKP1510("localhost", "", "4370").EnviarDataHora()

        Assert.Equal("Houve uma falha na comunicação", modPRINCIPAL.RetornaMensagemErro(resultado))
        Assert.DoesNotContain("hora=", LerRelogio("relogio.txt"))
    End Sub

    <Fact>
    Public Sub DataEHoraVaoParaORelogio()
        Configurar()

        Assert.Equal(ComunicacaoKP1510.ResultadoComunicacao.OK, Comunicacao().EnviarDataHora())
        ' The slashes are quoted in the format so they stay '/' whatever the culture's date
        ' separator is.
        Assert.Contains("hora=" & Now.ToString("dd'/'MM'/'yyyy"), LerRelogio("relogio.txt"))
    End Sub

    <Fact>
    Public Sub EmpregadorVaiParaORelogio()
        Configurar()
        ' The clock line is expected to put the name first and drop the CEI's leading zeros, so
        ' '000123456789' becomes '123456789'.
        m_ambiente.Escrever("emp_sai.txt", Ambiente.LinhaEmpregador("1", "12345678909", "Rua A, 1", "000123456789", "Maria Silva"))

        ' EnviarEmpresa is invoked by name on a frmENVIAR that is never shown.
        Ambiente.Chamar(New frmENVIAR(), "EnviarEmpresa")

        Assert.Equal("Maria Silva|1|12345678909|123456789|Rua A, 1", LerRelogio("empregador.txt"))
        Assert.Contains("Empresa enviada com êxito", File.ReadAllText(Ambiente.LogKeyPass))
    End Sub

    <Fact>
    Public Sub FuncionariosIncluidosAlteradosEExcluidos()
        Configurar()
        ' The clock starts with PIS 222 and 333. fun_sai.txt holds an inclusion, a line without
        ' PIS, an alteration of 222 and an exclusion of 333.
        Relogio("empregados.txt", "00000000222|Bia|||||0", "00000000333|Caio||3|||0")
        m_ambiente.Escrever("fun_sai.txt",
                            Ambiente.LinhaFuncionario("1", "Ana", "111", "I"),
                            Ambiente.LinhaFuncionario("5", "Sem Pis", "", "I"),
                            Ambiente.LinhaFuncionario("2", "Beatriz", "222", "A"),
                            Ambiente.LinhaFuncionario("3", "Caio", "333", "E"))

        Ambiente.Chamar(New frmENVIAR(), "EnviarFuncionarios")

        ' The inclusion is added with identificador 1 in the fourth field, and 222 is renamed with
        ' identificador 2. 333 is gone and the no-PIS line is skipped. PIS is padded to 11 digits.
        Assert.Equal("00000000111|Ana||1||0" & vbLf & "00000000222|Beatriz||2||0", LerRelogio("empregados.txt").Replace(vbCrLf, vbLf))
        ' envio_ok.txt lists every PIS handled, including the excluded one, but not the line
        ' without PIS.
        Assert.Equal({"00000000111", "00000000222", "00000000333"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "envio_ok.txt")))
        Dim log = File.ReadAllText(Ambiente.LogKeyPass)
        Assert.Contains("Alguns funcionários não possuem PIS e por isso não foram enviados", log)
        Assert.Contains("Funcionários enviados com êxito", log)
    End Sub

    <Fact>
    Public Sub FuncionarioJaCadastradoEResumidoNasFalhas()
        Configurar()
        Relogio("empregados.txt", "00000000222|Bia||2||0")
        ' Including 222, which the clock already has, and excluding 555, which it lacks, both fail
        ' with a log message. The inclusion of 444 still goes through, and any failure suppresses
        ' the success line.
        m_ambiente.Escrever("fun_sai.txt", Ambiente.LinhaFuncionario("2", "Bia", "222", "I"), Ambiente.LinhaFuncionario("5", "Eva", "555", "E"), Ambiente.LinhaFuncionario("4", "Duda", "444", "I"))

        Ambiente.Chamar(New frmENVIAR(), "EnviarFuncionarios")

        Dim log = File.ReadAllText(Ambiente.LogKeyPass)
        Assert.Contains("Não foi possível Incluir o funcionário 'Bia'. Verifique se ele já está cadastrado no REP.", log)
        Assert.Contains("Não foi possível Excluir o funcionário 'Eva'. Verifique se ele já está cadastrado no REP.", log)
        Assert.DoesNotContain("Funcionários enviados com êxito", log)
        Assert.Contains("00000000444|Duda", LerRelogio("empregados.txt"))
    End Sub

    <Fact>
    Public Sub FuncionariosEmArquivoTextoVaoParaUsuarios()
        ' With arquivoTexto set, the employees are expected in a text file instead of on the
        ' clock.
        Configurar(arquivoTexto:=True)
        m_ambiente.Escrever("fun_sai.txt", Ambiente.LinhaFuncionario("12", "Ana", "111", "I"))
        Dim estados As New List(Of String)
        Dim tela As New frmENVIAR()
        tela.Show()
        ' caminhoArquivo points the output at Usuarios.txt in the test folder.
        Ambiente.Atribuir(tela, "caminhoArquivo", Path.Combine(m_ambiente.Pasta, "Usuarios.txt"))
        ' Queued on the message loop, this runs only if FazerEnvioFuncionarios pumps messages. It
        ' captures the panel visible and the link disabled while sending.
        tela.BeginInvoke(New MethodInvoker(Sub() estados.Add($"enviando:{tela.pnlCOMUNICANDO.Visible} link:{tela.lnkFUNCIONARIOS.Enabled}")))

        Ambiente.Chamar(tela, "FazerEnvioFuncionarios")

        Assert.Equal({"enviando:True link:False"}, estados)
        ' Once the send returns, the link is enabled again.
        Assert.True(tela.lnkFUNCIONARIOS.Enabled)
        tela.Close()
        ' The line is tab-separated: PIS padded to 11 digits, name, two empty fields, then
        ' identificador 12. empregados.txt never appears on the clock, so it reads as empty.
        Assert.Equal({"00000000111" & vbTab & "Ana" & vbTab & vbTab & vbTab & "12"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "Usuarios.txt")))
        Assert.Equal("", LerRelogio("empregados.txt"))
    End Sub

    <Fact>
    Public Sub InicioComAgendamentosEnviaSemCliqueERegistraNoLog()
        Configurar()
        m_ambiente.Escrever("fun_sai.txt", Ambiente.LinhaFuncionario("1", "Ana", "111", "I"))

        ' Both jobs run at start without a click. Their outcome is read from the log file below
        ' and from the clock files.
        m_ambiente.IniciarPrograma("COMKP1510.exe", "1 ENV /DataHora /lista")

        Dim log = m_ambiente.Ler("Log-KeyPass.txt")
        Assert.Contains("Data e hora enviada com êxito", log)
        Assert.Contains("Funcionários enviados com êxito", log)
        Assert.Contains("hora=", LerRelogio("relogio.txt"))
        Assert.Equal("00000000111|Ana||1||0", LerRelogio("empregados.txt"))
    End Sub

    <Fact>
    Public Sub InicioSemConfiguracoesAvisaETermina()
        ' Configurar is not called, so no cfg file exists. With the lowercase '/datahora' switch,
        ' the program is expected to log the missing configuration and never write relogio.txt.
        m_ambiente.IniciarPrograma("COMKP1510.exe", "1 ENV /datahora")

        Assert.Contains("Arquivo de configurações não encontrado", m_ambiente.Ler("Log-KeyPass.txt"))
        Assert.Equal("", LerRelogio("relogio.txt"))
    End Sub

    <Fact>
    Public Sub RegistrosDepoisDoUltimoNsrVaoParaRegistros()
        Configurar(ultimoNsr:="1")
        ' Records are NSR|ddMMyyyy|HHmm|PIS. With UltimoNSR 1 only NSR 2 is kept: '000000002',
        ' '3', '15122026', '1205', then the PIS padded to 12 digits.
        Relogio("marcacoes.txt", "1|14122026|0800|12345678901", "2|15122026|1205|12345678902")

        m_ambiente.IniciarPrograma("COMKP1510.exe", "1 REC /coleta")

        Assert.Equal({"0000000023151220261205012345678902"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "registros.txt")))
        ' The cfg's UltimoNSR advances to 2.
        Assert.Contains("UltimoNSR=2", m_ambiente.Ler("000000001.cfg"))
        Assert.Contains("Registros recebidos com êxito", m_ambiente.Ler("Log-KeyPass.txt"))
    End Sub

    <Fact>
    Public Sub RegistrosDoPendriveVaoParaRegistros()
        ' Each pendrive line holds PIS, a dd.MM.yyyy date, an HH:mm:ss time and a nine-digit NSR,
        ' separated by tabs.
        Configurar(ultimoNsr:="5", arquivoTexto:=True)
        Dim pendrive = Path.Combine(m_ambiente.Pasta, "pendrive")
        Directory.CreateDirectory(pendrive)
        File.WriteAllLines(Path.Combine(pendrive, "Registros_1.txt"), {"12345678901" & vbTab & "14.12.2026" & vbTab & "08:00:00" & vbTab & "000000005"})
        ' NSR 5 equals UltimoNSR and is skipped. NSRs 7 and 6 are written in the order read, with
        ' the date as ddMMyyyy, the time as HHmm and the 11-digit PIS left unpadded.
        File.WriteAllLines(Path.Combine(pendrive, "Registros_2.txt"), {"12345678903" & vbTab & "15.12.2026" & vbTab & "13:00:00" & vbTab & "000000007", "12345678902" & vbTab & "15.12.2026" & vbTab & "12:05:30" & vbTab & "000000006"})
        Dim tela As New frmRECEBER()
        Ambiente.Atribuir(tela, "caminhoArquivo", pendrive)
        Ambiente.Atribuir(tela, "viaPendrive", True)

        Ambiente.Chamar(tela, "ReceberArquivoTexto")

        Assert.Equal({"0000000073151220261300" & "12345678903", "0000000063151220261205" & "12345678902"}, File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "registros.txt")))
        ' UltimoNSR becomes 7, the highest NSR, even though 6 was written last.
        Assert.Equal("7", modPRINCIPAL.RetornaValorConfig("UltimoNSR"))
    End Sub

    <Fact>
    Public Sub RegistrosGravamOUltimoNsrQueOCfgAindaNaoTem()
        Configurar()
        ' Rewrites the cfg without its UltimoNSR line, so receiving must add the key instead of
        ' updating an existing one.
        m_ambiente.Escrever("000000001.cfg", File.ReadAllLines(Path.Combine(m_ambiente.Pasta, "000000001.cfg")).Where(Function(l) Not l.StartsWith("UltimoNSR")).ToArray())
        Dim arquivo = Path.Combine(m_ambiente.Pasta, "Registros.txt")
        File.WriteAllLines(arquivo, {"12345678901" & vbTab & "14.12.2026" & vbTab & "08:00:00" & vbTab & "000000003"})
        Dim tela As New frmRECEBER()
        ' Here caminhoArquivo names a single file, not a folder as in the pendrive test.
        Ambiente.Atribuir(tela, "caminhoArquivo", arquivo)

        Ambiente.Chamar(tela, "ReceberArquivoTexto")

        Assert.True(modPRINCIPAL.CarregaConfigs())
        ' CarregaConfigs re-reads the file, so '3' shows the value was written to disk.
        Assert.Equal("3", modPRINCIPAL.UltimoNSRLido)
    End Sub

    <Fact>
    Public Sub DigitaisEnviadasSoParaQuemORelogioTem()
        Configurar()
        Relogio("empregados.txt", "12345678901|Ana||1||0")
        ' The clock knows only PIS 12345678901, which already has a digital on finger 5.
        Relogio("digitais.txt", "12345678901|5|VELHA")
        Dim lista As New DataTable
        lista.Columns.Add("n_pis") : lista.Columns.Add("template") : lista.Columns.Add("dedo")
        lista.Rows.Add("12345678901", "T0", "0")
        lista.Rows.Add("12345678901", "T1", "1")
        lista.Rows.Add("99999999999", "T9", "0")

        ' Rows are PIS, template and finger. The unknown PIS makes the overall result
        ' PessoaNaoEncontrado. The known PIS still gets both templates written, and its old
        ' finger-5 line is gone.
        Dim resultado = Comunicacao().EnviarDigitais(lista)

        Assert.Equal(ComunicacaoKP1510.ResultadoComunicacao.PessoaNaoEncontrado, resultado)
        Assert.Equal("12345678901|0|T0" & vbLf & "12345678901|1|T1", LerRelogio("digitais.txt").Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub DigitaisRecebidasSoParaQuemOBancoTem()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (10, 'Ana', '12345678901')")
        Dim lista As New DataTable
        lista.Columns.Add("n_pis") : lista.Columns.Add("template_codigo") : lista.Columns.Add("template") : lista.Columns.Add("dedo")
        lista.Rows.Add("12345678901", "KP-12345678901-3", "T3", "3")
        lista.Rows.Add("99999999999", "KP-99999999999-0", "T9", "0")

        ' Only rows whose n_pis matches an employee are saved. The unmatched PIS is dropped
        ' without error, and the template is stored as bytes.
        Call New FuncionariosDigitais().SalvaDigital(lista)

        Dim linha = Assert.Single(Ambiente.Consultar("select funcionario_id, template, dedo, template_codigo from funcionarios_digitais").Rows.Cast(Of DataRow))
        Assert.Equal({"10", "T3", "3", "KP-12345678901-3"}, {linha(0).ToString(), Text.Encoding.ASCII.GetString(CType(linha(1), Byte())), linha(2).ToString(), linha(3).ToString()})
    End Sub

    <Fact>
    Public Sub ManutencaoListaDigitaisLocaisEDoRelogioComNomes()
        Configurar()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (10, 'Ana', '12345678901')")
        ' Employee 10 has two local rows: a 'KP-' code on finger 2 and '1 - 4'.
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo) VALUES (10, @p0, 2, 'KP-12345678901-2'), (10, @p0, 4, '1 - 4')", Text.Encoding.ASCII.GetBytes("LOCAL"))
        Relogio("empregados.txt", "12345678901|Ana||1||0", "22222222222|Bia||2||0")
        Relogio("digitais.txt", "12345678901|1|T1", "22222222222|0|T0")

        Using tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            ' This screen lists only the 'KP-' row, showing finger 2 as 'C'.
            Dim linhaLocal = Assert.Single(tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow))
            Assert.Equal({"Ana", "C", "LOCAL"}, {linhaLocal.Cells("nome").Value.ToString(), linhaLocal.Cells("dedo").Value.ToString(), linhaLocal.Cells("template").Value.ToString()})

            ' Each listed clock row gets the PIS and the name from the local table. The name is
            ' blank for 22222222222, which has no local employee. Each row also gets a finger
            ' letter and a code built as KP-PIS-finger, e.g. KP-12345678901-1.
            tela.btnLISTAR.PerformClick()

            Assert.Equal({"12345678901 Ana B KP-12345678901-1", "22222222222  A KP-22222222222-0"},
                         tela.dgvDIGITAIS_EQUIPAMENTO.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells("n_pis").Value, r.Cells("nome").Value, r.Cells("dedo").Value, r.Cells("template_codigo").Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub UmCliqueSelecionaAsDigitaisDoFuncionarioEEnviarMantemTodas()
        Configurar()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (10, 'Ana', '12345678901'), (11, 'Bia', '22222222222')")
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo) VALUES (10, @p0, 0, 'KP-12345678901-0'), (10, @p0, 1, 'KP-12345678901-1'), (11, @p0, 0, 'KP-22222222222-0')", Text.Encoding.ASCII.GetBytes("T"))
        Relogio("empregados.txt", "12345678901|Ana||1||0", "22222222222|Bia||2||0")

        Using tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            ' Row 1 is the second digital of PIS 12345678901. One click should select both of that
            ' PIS's rows, and Esperar polls until two are selected.
            Ambiente.Clicar(tela.dgvDIGITAIS_SISTEMA, 1)
            Ambiente.Esperar(Function() tela.dgvDIGITAIS_SISTEMA.SelectedRows.Count = 2)

            tela.btnENVIAR.PerformClick()
        End Using

        ' Only the selected PIS's two templates reach the clock. The lines are sorted so the check
        ' does not depend on write order.
        Assert.Equal({"12345678901|0|T", "12345678901|1|T"}, LerRelogio("digitais.txt").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(l) l).ToArray())
    End Sub

    <Fact>
    Public Sub ApagarLocalSoApagaADigitalSelecionada()
        Configurar()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (10, 'Ana', '12345678901')")
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo) VALUES (10, @p0, 0, 'KP-12345678901-0'), (10, @p0, 1, 'KP-12345678901-1'), (10, @p0, 0, '1 - 0')", Text.Encoding.ASCII.GetBytes("T"))
        Ambiente.Resposta = DialogResult.Yes

        Using tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            tela.dgvDIGITAIS_SISTEMA.ClearSelection()
            ' Row 0 is the finger-0 'KP-' row. Deleting it must leave the other 'KP-' row and the
            ' '1 - 0' row that shares finger 0, so removal follows the selection, not the finger.
            tela.dgvDIGITAIS_SISTEMA.Rows(0).Selected = True
            tela.btnAPAGAR_LOCAL.PerformClick()
        End Using

        Assert.Equal({"1 - 0", "KP-12345678901-1"}, Ambiente.Consultar("select template_codigo from funcionarios_digitais order by template_codigo").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    ''' <summary>
    ''' The employee fingerprint screen for Ana, with the scanner reading from a file of the test.
    ''' </summary>
    Private Function TelaDigitais(ByRef dedo As String) As frmFUNCIONARIO_DIGITAIS
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (10, 'Ana', '12345678901')")
        dedo = Path.Combine(m_ambiente.Pasta, "dedo.txt")
        ' The variable is set for the whole process before the screen is created and is not
        ' cleared afterwards.
        Environment.SetEnvironmentVariable("ZKFP_DEDO", dedo)
        ' FuncionarioId 10 matches the employee inserted above.
        Dim tela As New frmFUNCIONARIO_DIGITAIS() With {.FuncionarioId = 10}
        tela.Show()
        Return tela
    End Function

    Private Shared Sub Capturar(tela As frmFUNCIONARIO_DIGITAIS, dedo As String, template As String, qualidade As String)
        ' The first line of the file is the template and the second the quality. The click is
        ' skipped while the button is still disabled from a previous read.
        File.WriteAllLines(dedo, {template, qualidade})
        If tela.btnCAPTURAR.Enabled Then tela.btnCAPTURAR.PerformClick()
    End Sub

    <Fact>
    Public Sub DigitalCapturadaTresVezesSalvaAMelhorEApagaAUltima()
        Configurar()
        Dim dedo As String = Nothing
        Using tela = TelaDigitais(dedo)
            ' A double-click on the header, row index -1, must not open the capture panel.
            Ambiente.Chamar(tela, "dgvGRADE_CellDoubleClick", tela.dgvGRADE, New DataGridViewCellEventArgs(0, -1))
            Assert.False(tela.pnlCAPTURA.Visible)

            tela.btnINCLUIR.PerformClick()
            ' Three reads of the same template at qualities 60, 90 and 70. Each waits for
            ' btnCAPTURAR to be enabled again before the next read.
            For Each qualidade In {"60", "90", "70"}
                Capturar(tela, dedo, "TPL-ANA", qualidade)
                Ambiente.Esperar(Function() tela.btnCAPTURAR.Enabled)
            Next

            tela.btnCAP_OK.PerformClick()

            Dim linha = Assert.Single(Ambiente.Consultar("select funcionario_id, template, dedo, template_codigo from funcionarios_digitais").Rows.Cast(Of DataRow))
            ' The saved row has finger 0 and a code made of 'KP-', the PIS and the finger.
            Assert.Equal({"10", "TPL-ANA", "0", "KP-12345678901-0"}, {linha(0).ToString(), Text.Encoding.ASCII.GetString(CType(linha(1), Byte())), linha(2).ToString(), linha(3).ToString()})
            Assert.Equal(1, tela.dgvGRADE.Rows.Count)

            tela.btnEXCLUIR.PerformClick()
            ' Confirming the exclusion removes the only row from the table.
            tela.btnEXC_OK.PerformClick()

            Assert.Equal(0, Ambiente.Consultar("select id from funcionarios_digitais").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LeituraDiferenteDaUltimaERecusada()
        Configurar()
        Dim dedo As String = Nothing
        Using tela = TelaDigitais(dedo)
            tela.btnINCLUIR.PerformClick()
            Capturar(tela, dedo, "ANA", "80")
            Ambiente.Esperar(Function() tela.btnCAPTURAR.Enabled)
            Dim primeiraLista = tela.pnlDIG_CAPS.Controls.Cast(Of Control).ToArray()

            ' A different template after the first read is refused with the similarity message.
            ' The third read matches the first again.
            Capturar(tela, dedo, "OUTRO", "80")
            Ambiente.Esperar(Function() Ambiente.Mensagens.Contains("Digital não é semelhante à última informada"))
            Capturar(tela, dedo, "ANA", "80")
            Ambiente.Esperar(Function() tela.btnCAPTURAR.Enabled)

            ' After the accepted read the panel holds 8 controls, and every control from the first
            ' read has been disposed. The list is therefore rebuilt, not appended to.
            Assert.Equal(8, tela.pnlDIG_CAPS.Controls.Count)
            Assert.All(primeiraLista, Sub(controle) Assert.True(controle.IsDisposed))
        End Using
    End Sub

    <Fact>
    Public Sub DigitaisDoFuncionarioComunicadasAoRelogio()
        Configurar()
        Relogio("empregados.txt", "12345678901|Ana||1||0")
        Dim dedo As String = Nothing
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis) VALUES (11, 'Bia', '2')")
        ' Employee 11's digital, with PIS '2', must not be sent, since the screen covers only
        ' employee 10.
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo) VALUES (10, @p0, 0, 'KP-12345678901-0'), (11, @p0, 0, 'KP-2-0')", Text.Encoding.ASCII.GetBytes("T0"))
        Using tela = TelaDigitais(dedo)
            tela.btnCOMUNICAR.PerformClick()
            ' The default option sends the digitals. Waiting for btnCOMUNICAR to be enabled again
            ' marks the end of the communication.
            tela.btnCOMU_OK.PerformClick()
            Ambiente.Esperar(Function() tela.btnCOMUNICAR.Enabled)
            Assert.Equal("12345678901|0|T0", LerRelogio("digitais.txt"))

            tela.btnCOMUNICAR.PerformClick()
            ' optCOM_EXCLUIR switches the same dialog to deleting, which empties digitais.txt.
            tela.optCOM_EXCLUIR.Checked = True
            tela.btnCOMU_OK.PerformClick()
            Ambiente.Esperar(Function() tela.btnCOMUNICAR.Enabled)
            Assert.Equal("", LerRelogio("digitais.txt"))
        End Using
        ' Each of the two operations writes its own success message to the log.
        Dim log = File.ReadAllText(Ambiente.LogKeyPass)
        Assert.Contains("Digitais atualizadas com êxito", log)
        Assert.Contains("Digitais excluídas com êxito", log)
    End Sub

End Class
