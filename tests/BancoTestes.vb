Imports COMKP1510IN

''' <summary>
''' 001's database jobs (A8, A10, A13) on a psec.dat made from the schema.
''' </summary>
Public Class BancoTestes

    Private ReadOnly m_ambiente As New Ambiente()

    ''' <summary>
    ''' xUnit creates a new instance for every test, so each test starts with employee 10, whose
    ''' n_identificador is '1'. The field initializer above runs before this insert.
    ''' </summary>
    Public Sub New()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis, n_identificador) VALUES (10, 'Ana', '012345678901', '1')")
    End Sub

    Private Shared Function Funcionario(identificador As String, ParamArray digitais As Digital()) As Funcionario
        Return New Funcionario With {.NumeroIdentificador = identificador, .Digitais = digitais.ToList()}
    End Function

    <Fact>
    Public Sub DigitaisRecebidasSubstituemAsDeMesmoCodigo()
        Dim comunicacao As New COMKP1510IN.COMKP1510IN()
        ' Both saves use TemplateCodigo '1 - 2'. The single row expected afterwards holds the
        ' second template, so a repeated code replaces the earlier row instead of adding one.
        comunicacao.SalvaBiometrias({Funcionario("1", New Digital With {.Dedo = 2, .Template = "VELHO", .TemplateCodigo = "1 - 2"})}.ToList())

        comunicacao.SalvaBiometrias({Funcionario("1", New Digital With {.Dedo = 2, .Template = "NOVO", .TemplateCodigo = "1 - 2"})}.ToList())

        ' The employee is found by identificador '1' and stored as funcionario_id 10. The template
        ' column comes back as bytes, so it is decoded as ASCII before comparing.
        Dim linha = Assert.Single(Ambiente.Consultar("select funcionario_id, template, dedo, template_codigo, tipo_biometria from funcionarios_digitais").Rows.Cast(Of DataRow))
        Assert.Equal({"10", "NOVO", "2", "1 - 2", "17"}, {linha(0).ToString(), Text.Encoding.ASCII.GetString(CType(linha(1), Byte())), linha(2).ToString(), linha(3).ToString(), linha(4).ToString()})
    End Sub

    <Fact>
    Public Sub IdentificadorSemFuncionarioNaoESalvo()
        ' No employee has identificador '99'. The digital is expected to be dropped without an
        ' exception and without any row.
        Call New COMKP1510IN.COMKP1510IN().SalvaBiometrias({Funcionario("99", New Digital With {.Dedo = 0, .Template = "T", .TemplateCodigo = "99 - 0"})}.ToList())

        Assert.Equal(0, Ambiente.Consultar("select id from funcionarios_digitais").Rows.Count)
    End Sub

    <Fact>
    Public Sub DigitaisLocaisSelecionadasSaoApagadas()
        ' Employee 10 gets three rows: two on finger 1 and one on finger 4. Only '1 - 1' matches
        ' the requested identificador and finger. The 'KP-' row shares finger 1 and still has to
        ' survive.
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo, tipo_biometria) VALUES (10, @p0, 1, '1 - 1', 17), (10, @p0, 4, '1 - 4', 17), (10, @p0, 1, 'KP-012345678901-1', NULL)", New Byte() {65})

        Call New COMKP1510IN.COMKP1510IN().ApagaBiometrias({Funcionario("1", New Digital With {.Dedo = 1})}.ToList())

        Assert.Equal({"1 - 4", "KP-012345678901-1"}, Ambiente.Consultar("select template_codigo from funcionarios_digitais order by template_codigo").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub ManutencaoListaAsDigitaisLocaisAoAbrir()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis, n_identificador, invisivel) VALUES (11, 'Oculto', '2', '2', 1)")
        ' Employee 11 is marked invisivel, and the 'KP-1-5' row has a NULL tipo_biometria. The
        ' grid is expected to show only the '1 - 3' row, with finger 3 shown as 'D', and the local
        ' count label reads 1.
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo, tipo_biometria) VALUES (10, @p0, 3, '1 - 3', 17), (10, @p0, 5, 'KP-1-5', NULL), (11, @p0, 0, '2 - 0', 17)", Text.Encoding.ASCII.GetBytes("TPL"))

        Using tela As New frmMAN_DIGITAIS()
            tela.Show()

            Dim linha = Assert.Single(tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow))
            Assert.Equal({"1", "Ana", "D", "TPL"}, {linha.Cells("NumeroIdentificador").Value.ToString(), linha.Cells("nome").Value.ToString(), linha.Cells("DedoNome").Value.ToString(), linha.Cells("Template").Value.ToString()})
            Assert.Equal("1", tela.lblT_LOCAL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UmCliqueSelecionaTodasAsDigitaisDoIdentificador()
        Ambiente.Executar("INSERT INTO funcionarios (id, nome, n_pis, n_identificador) VALUES (11, 'Bia', '2', '2')")
        Ambiente.Executar("INSERT INTO funcionarios_digitais (funcionario_id, template, dedo, template_codigo, tipo_biometria) VALUES (10, @p0, 1, '1 - 1', 17), (11, @p0, 0, '2 - 0', 17), (11, @p0, 3, '2 - 3', 17)", New Byte() {65})

        Using tela As New frmMAN_DIGITAIS()
            tela.Show()
            ' Row index 2 is the '2 - 3' row. One click on it should select every row of
            ' identificador 2, and Esperar polls until two rows are selected instead of checking
            ' at once.
            Ambiente.Clicar(tela.dgvDIGITAIS_SISTEMA, 2)

            Ambiente.Esperar(Function() tela.dgvDIGITAIS_SISTEMA.SelectedRows.Count = 2)
            Assert.All(tela.dgvDIGITAIS_SISTEMA.SelectedRows.Cast(Of DataGridViewRow), Sub(linha) Assert.Equal("2", linha.Cells("NumeroIdentificador").Value.ToString()))
        End Using
    End Sub

End Class
