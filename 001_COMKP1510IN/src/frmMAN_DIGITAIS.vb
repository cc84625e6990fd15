' Manages fingerprint templates between the local database and a device reached through
' COMKP1510IN, showing each side in its own grid. Local rows come from a database query, and
' device rows come from a background ReceberBiometrias call whose result is kept in
' m_listaFuncionarios and drawn by PreencherGradeEquipamento. The send, receive and delete actions
' turn selected grid rows into Funcionario entries holding Digital items, then pass them to the
' communication object. Long device calls run through a delegate's BeginInvoke while the UI thread
' polls every 100 ms, so the cancel button can set m_cancelou. HabilitarBotoes shows the waiting
' panel during a call and clears the flag afterwards.
Imports System.Collections.Generic
Imports Secullum.DBA
Imports System.Text

Public Class frmMAN_DIGITAIS
    ''' <summary>
    ''' Takes no arguments and returns nothing, so each call site's lambda stores its
    ''' RetornoComunicacao in a captured local, which is read only after the poll loop ends.
    ''' </summary>
    Private Delegate Sub DelegateComunicacao()

    Private m_traducao As New Secullum.Traducao.Traducao()
    ''' <summary>
    ''' Entries from the last successful device listing; PreencherGradeEquipamento draws it and the
    ''' device delete takes its entries from it. It starts empty until a listing succeeds.
    ''' </summary>
    Private m_listaFuncionarios As List(Of Funcionario)
    Private m_comunicacao As COMKP1510IN
    ''' <summary>
    ''' Cancel flag shared by btnCANCELAR_COMU and every row loop and poll loop; each action clears
    ''' it when it ends, and HabilitarBotoes(True) clears it as well.
    ''' </summary>
    Private m_cancelou As Boolean

#Region "Formulário"

    ''' <summary>
    ''' Creates the communication object and the empty device list, then fills only the local grid;
    ''' the device grid stays empty until a listing is requested.
    ''' </summary>
    Private Sub frmMAN_DIGITAIS_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        m_traducao.TraduzTela(Me, Nothing, False, False)
        m_comunicacao = New COMKP1510IN()
        m_listaFuncionarios = New List(Of Funcionario)()

        Call ModPublico.CentralizaObjeto(pnlCOMUNICANDO, Me)

        PreencherGradeSistema()
    End Sub

    ''' <summary>
    ''' The waiting panel is visible from HabilitarBotoes(False) until HabilitarBotoes(True), so the
    ''' form refuses to close while a device call is being polled.
    ''' </summary>
    Private Sub frmMAN_DIGITAIS_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If pnlCOMUNICANDO.Visible Then
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Eventos do Sistema"

    ''' <summary>
    ''' Groups the selected local rows into Funcionario entries, with every Digital flagged 1, and
    ''' sends them on a background call; on success the device is listed again so its grid shows
    ''' what was sent.
    ''' </summary>
    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click

        If (dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0) Then
            Exit Sub
        End If

        Dim retorno As RetornoComunicacao = Nothing
        Dim listaFuncionarios As New List(Of Funcionario)()

        Dim NumeroIdentificadorAtual As String = String.Empty, funcionario As Funcionario = Nothing

        lblINFO.Text = m_traducao.TraduzPalavra("Enviando biometrias", False, False, "")
        HabilitarBotoes(False)
        Application.DoEvents()

        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows

            Dim digital As New Digital()
            digital.Dedo = CInt(linha.Cells("Dedo").Value)
            digital.Template = linha.Cells("Template").Value.ToString()
            digital.Flag = 1

            ' A new entry starts only when the identifier differs from the previous row's; e.g.
            ' selected rows 10/A, 10/B, 11/A give two entries, the first with two fingers.
            ' Clicking a row selects all rows of that identifier, so one employee's rows are
            ' normally selected together.
            If NumeroIdentificadorAtual <> linha.Cells("NumeroIdentificador").Value.ToString() Then
                funcionario = New Funcionario()
                NumeroIdentificadorAtual = linha.Cells("NumeroIdentificador").Value.ToString()
                funcionario.NumeroIdentificador = NumeroIdentificadorAtual
                funcionario.Digitais = New List(Of Digital)()

                listaFuncionarios.Add(funcionario)
            End If

            funcionario.Digitais.Add(digital)

            ' Checked after each row, and the DoEvents call lets a Cancel click run between rows.
            If m_cancelou Then
                Exit For
            End If
            Application.DoEvents()
        Next

        If Not m_cancelou Then
            Dim dlgComunicacao As DelegateComunicacao = Sub() retorno = m_comunicacao.EnviarBiometrias(listaFuncionarios)

            ' The callback calls EndInvoke to complete the asynchronous call. Meanwhile the UI
            ' thread sleeps 100 ms per pass and pumps messages, so the form stays responsive and a
            ' cancel is seen. A cancel only stops the waiting; the device call itself keeps
            ' running.
            Dim ar As IAsyncResult = dlgComunicacao.BeginInvoke(Sub(resultado) dlgComunicacao.EndInvoke(resultado), Nothing)
            While Not ar.IsCompleted And Not m_cancelou
                Threading.Thread.Sleep(100)
                Application.DoEvents()
            End While
        End If

        ' After a cancel, retorno may still be Nothing, so the flag is tested before retorno is
        ' read.
        If m_cancelou Then
            m_cancelou = False
        Else
            If retorno.Erro Then
                Call ModPublico.Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
            Else
                AtualizarGradeEquipamento()
            End If
        End If

        HabilitarBotoes(True)

    End Sub

    ''' <summary>
    ''' Deletes the chosen fingers from the local database after a Yes answer; each Digital carries
    ''' only its finger number. ApagaBiometrias runs on the UI thread, and the local grid is
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub btnAPAGAR_LOCAL_Click(sender As Object, e As EventArgs) Handles btnAPAGAR_LOCAL.Click

        If dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If MsgBox(m_traducao.TraduzPalavra("Deseja apagar as digitais selecionadas?", False, False, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim listaFuncionarios As New List(Of Funcionario)()

        Dim NumeroIdentificadorAtual As String = String.Empty, funcionario As Funcionario = Nothing

        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows

            If NumeroIdentificadorAtual <> linha.Cells("NumeroIdentificador").Value.ToString() Then
                funcionario = New Funcionario()
                NumeroIdentificadorAtual = linha.Cells("NumeroIdentificador").Value.ToString()
                funcionario.NumeroIdentificador = NumeroIdentificadorAtual
                funcionario.Digitais = New List(Of Digital)()

                listaFuncionarios.Add(funcionario)
            End If

            Dim digital As New Digital()
            digital.Dedo = CInt(linha.Cells("dedo").Value)
            funcionario.Digitais.Add(digital)

            If m_cancelou Then
                Exit For
            End If
            Application.DoEvents()
        Next

        If Not m_cancelou Then
            m_comunicacao.ApagaBiometrias(listaFuncionarios)
            PreencherGradeSistema()
        End If

        If m_cancelou Then
            m_cancelou = False
        End If

        HabilitarBotoes(True)

    End Sub

    ''' <summary>
    ''' Copies the selected device rows into the local database: rows without a name are set aside,
    ''' the rest are grouped per identifier, and for that same list the stored fingerprints are
    ''' deleted before the received ones are saved.
    ''' </summary>
    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click

        If (dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0) Then
            Exit Sub
        End If

        Dim listaFuncionarios As New List(Of Funcionario)()
        Dim listaFuncionariosNaoCadastrados As New List(Of String)()

        Dim NumeroIdentificadorAtual As String = String.Empty, funcionario As Funcionario = Nothing

        lblINFO.Text = m_traducao.TraduzPalavra("Recebendo biometrias", False, False, "")
        HabilitarBotoes(False)
        Application.DoEvents()

        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows

            ' The warning shown later reports these identifiers as not found in the database, and
            ' their rows are left out of the delete and the save.
            If String.IsNullOrEmpty(linha.Cells("nome").Value.ToString()) Then
                listaFuncionariosNaoCadastrados.Add(linha.Cells("NumeroIdentificador").Value.ToString())
                Continue For
            End If

            Dim digital As New Digital()

            digital.Dedo = CInt(linha.Cells("dedo").Value)
            digital.Template = linha.Cells("Template").Value.ToString()
            digital.TemplateCodigo = linha.Cells("TemplateCodigo").Value.ToString()

            If NumeroIdentificadorAtual <> linha.Cells("NumeroIdentificador").Value.ToString() Then
                funcionario = New Funcionario()
                NumeroIdentificadorAtual = linha.Cells("NumeroIdentificador").Value.ToString()
                funcionario.NumeroIdentificador = NumeroIdentificadorAtual
                funcionario.Digitais = New List(Of Digital)()

                listaFuncionarios.Add(funcionario)
            End If

            funcionario.Digitais.Add(digital)

            If m_cancelou Then
                Exit For
            End If
            Application.DoEvents()
        Next

        If Not m_cancelou Then
            m_comunicacao.ApagaBiometrias(listaFuncionarios)
            m_comunicacao.SalvaBiometrias(listaFuncionarios)
            ' The warning appears only when some rows were skipped and no cancel arrived during
            ' the saves.
            If (listaFuncionariosNaoCadastrados.Count > 0) And Not m_cancelou Then
                MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados)
            End If
            PreencherGradeSistema()
        End If

        If m_cancelou Then
            m_cancelou = False
        End If

        HabilitarBotoes(True)

    End Sub

    Private Sub btnLISTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLISTAR.Click
        AtualizarGradeEquipamento()
    End Sub

    ''' <summary>
    ''' Deletes fingerprints on the device in a background call, then lists the device again on
    ''' success.
    ''' </summary>
    Private Sub btnAPAGAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_EQUIP.Click

        If dgvDIGITAIS_EQUIPAMENTO.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim retorno As RetornoComunicacao = Nothing

        lblINFO.Text = m_traducao.TraduzPalavra("Apagando biometrias", False, False, "")
        HabilitarBotoes(False)
        Application.DoEvents()

        Dim funcionarios As List(Of Funcionario)

        'Caso nem todas as linhas da grade estejam selecionadas, apagar apenas as biometrias dos funcionarios selecionados
        With dgvDIGITAIS_EQUIPAMENTO
            ' With every row selected, the whole last listing is passed; otherwise only the
            ' entries whose identifier appears among the selected rows are passed. E.g. 6 rows
            ' with the 2 rows of identifier 10 selected sends only entry 10, with all of the
            ' fingers the listing gave it.
            If .SelectedRows.Count < .Rows.Count Then

                Dim numerosIdentificadores As New List(Of String)()
                For Each linha As DataGridViewRow In .SelectedRows
                    numerosIdentificadores.Add(linha.Cells("NumeroIdentificador").Value.ToString())
                Next

                funcionarios = m_listaFuncionarios.Where(Function(x) numerosIdentificadores.Contains(x.NumeroIdentificador)).ToList()
            Else
                funcionarios = m_listaFuncionarios
            End If
        End With

        ' The entries come from the last listing rather than from the grid cells, so each one
        ' carries what ReceberBiometrias returned for that employee.
        Dim dlgComunicacao As DelegateComunicacao = Sub() retorno = m_comunicacao.ApagarBiometrias(funcionarios)

        Dim ar As IAsyncResult = dlgComunicacao.BeginInvoke(Sub(resultado) dlgComunicacao.EndInvoke(resultado), Nothing)
        While Not ar.IsCompleted And Not m_cancelou
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While

        If m_cancelou Then
            m_cancelou = False
        Else
            If retorno.Erro Then
                Call ModPublico.Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
            Else
                AtualizarGradeEquipamento()
            End If
        End If

        HabilitarBotoes(True)

    End Sub

    Private Sub btnMARCAR_LOCAL_Click(sender As Object, e As System.EventArgs) Handles btnMARCAR_LOCAL.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = True
        Next
    End Sub

    Private Sub btnDESMARCAR_LOCAL_Click(sender As Object, e As System.EventArgs) Handles btnDESMARCAR_LOCAL.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = False
        Next
    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(sender As Object, e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = False
        Next
    End Sub

    Private Sub btnMARCAR_EQUIP_Click(sender As Object, e As System.EventArgs) Handles btnMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Only raises the flag; the running loop or poll sees it on its next pass. The button stays
    ''' disabled until HabilitarBotoes(False) enables it for the next action.
    ''' </summary>
    Private Sub btnCANCELAR_COMU_Click(sender As Object, e As System.EventArgs) Handles btnCANCELAR_COMU.Click
        m_cancelou = True
        btnCANCELAR_COMU.Enabled = False
    End Sub

    Private Sub dgvDIGITAIS_EQUIPAMENTO_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDIGITAIS_EQUIPAMENTO.CellClick
        ' Posted, so that the grouping runs after the grid has applied its own click selection.
        BeginInvoke(New MethodInvoker(Sub() AgruparBiometriasFuncionario(dgvDIGITAIS_EQUIPAMENTO, e.RowIndex)))
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for a header click, which AgruparBiometriasFuncionario ignores.
    ''' </summary>
    Private Sub dgvDIGITAIS_SISTEMA_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDIGITAIS_SISTEMA.CellClick
        BeginInvoke(New MethodInvoker(Sub() AgruparBiometriasFuncionario(dgvDIGITAIS_SISTEMA, e.RowIndex)))
    End Sub

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Loads the fingerprints of tipo_biometria 17 for visible employees and binds them to the
    ''' local grid, ordered by name and finger.
    ''' </summary>
    Private Sub PreencherGradeSistema()

        Dim conexao As IDBConnection = New BancoDeDados().RetornaConexao()

        Dim tabela As DataTable = conexao.RetornaTabela(" select f.n_identificador as NumeroIdentificador, " &
                                                        "fd.template_codigo as TemplateCodigo, fd.template as temp, " &
                                                        "f.nome, fd.dedo " &
                                                        " from funcionarios_digitais fd " &
                                                        "inner join funcionarios f on f.id = fd.funcionario_id " &
                                                        " where fd.tipo_biometria = 17 " &
                                                        "and f.invisivel = " & conexao.BooleanSQL(False) &
                                                        " order by f.nome, fd.dedo", 0)

        ' Template holds the stored bytes read as ASCII text, and DedoNome holds one letter per
        ' finger index: dedo 0 gives 'A' and 3 gives 'D'.
        tabela.Columns.Add("Template", GetType(String))
        tabela.Columns.Add("DedoNome", GetType(Char))

        For Each linha As DataRow In tabela.Rows
            Dim template As Byte() = DirectCast(linha("temp"), Byte())
            linha("Template") = Encoding.ASCII.GetString(template)
            Dim dedo As Integer = CInt(linha("dedo"))
            linha("DedoNome") = Chr(65 + dedo)
        Next

        ' The raw byte column is dropped once converted, so the grid binds only the text form that
        ' btnENVIAR reads.
        tabela.Columns.Remove("temp")

        tabela.DefaultView.Sort = "Nome asc"

        With dgvDIGITAIS_SISTEMA
            .DataSource = tabela
            .Columns("NumeroIdentificador").HeaderText = m_traducao.TraduzPalavra("Nº Identificador", False, False, "")
            .Columns("NumeroIdentificador").Width = 120
            .Columns("nome").HeaderText = m_traducao.TraduzPalavra("Nome", False, False, "")
            .Columns("nome").Width = 230
            .Columns("DedoNome").HeaderText = m_traducao.TraduzPalavra("Dedo", False, False, "")
            .Columns("DedoNome").Width = 50

            .Columns("TemplateCodigo").Visible = False
            .Columns("dedo").Visible = False
            .Columns("Template").Visible = False
        End With

        ' Preselects every row that shares the first row's identifier.
        If (tabela.Rows.Count > 0) Then
            AgruparBiometriasFuncionario(dgvDIGITAIS_SISTEMA, 0)
        End If

        ' Counts fingerprint rows, not employees.
        lblT_LOCAL.Text = tabela.Rows.Count.ToString()
    End Sub

    ''' <summary>
    ''' Lists the device fingerprints in a background call and, on success, stores and shows them;
    ''' on error or cancel, the previous list and grid stay as they were.
    ''' </summary>
    Private Sub AtualizarGradeEquipamento()

        Dim retorno As RetornoComunicacao = Nothing
        Dim listaFuncionarios As New List(Of Funcionario)()

        lblINFO.Text = m_traducao.TraduzPalavra("Listando biometrias", False, False, "")
        HabilitarBotoes(False)
        Application.DoEvents()

        ' ReceberBiometrias fills a list of its own, which becomes m_listaFuncionarios only with
        ' the grid it fills. The delete on the device takes its entries from that list, so it
        ' matches the rows shown, even while a cancelled listing still runs.
        Dim dlgComunicacao As DelegateComunicacao = Sub() retorno = m_comunicacao.ReceberBiometrias(listaFuncionarios)

        Dim ar As IAsyncResult = dlgComunicacao.BeginInvoke(Sub(resultado) dlgComunicacao.EndInvoke(resultado), Nothing)
        While Not ar.IsCompleted And Not m_cancelou
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While

        If m_cancelou Then
            m_cancelou = False
        Else
            If retorno.Erro Then
                Call ModPublico.Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
            Else
                m_listaFuncionarios = listaFuncionarios
                PreencherGradeEquipamento()
            End If
        End If

        HabilitarBotoes(True)

    End Sub

    ''' <summary>
    ''' Flattens m_listaFuncionarios into one row per finger, using much the same column names as
    ''' the local grid, so the receive and grouping code reads both grids the same way.
    ''' </summary>
    Private Sub PreencherGradeEquipamento()

        Using tabela As New DataTable()
            With tabela
                .Columns.Add("NumeroIdentificador", GetType(String))
                .Columns.Add("Nome", GetType(String))
                .Columns.Add("Dedo", GetType(String))
                .Columns.Add("TamanhoTemplate", GetType(String))
                .Columns.Add("Template", GetType(String))
                .Columns.Add("DedoNome", GetType(String))
                .Columns.Add("TemplateCodigo", GetType(String))

                ' The grid binds through the table's DefaultView, so rows show ordered by name
                ' whatever order the listing returned.
                .DefaultView.Sort = "Nome asc"
            End With

            For Each funcionario As Funcionario In m_listaFuncionarios
                For Each digital As Digital In funcionario.Digitais
                    Dim linha As DataRow = tabela.NewRow()

                    linha("NumeroIdentificador") = funcionario.NumeroIdentificador
                    linha("Nome") = funcionario.Nome
                    linha("Dedo") = digital.Dedo
                    linha("TamanhoTemplate") = digital.TamanhoTemplate
                    linha("Template") = digital.Template
                    linha("DedoNome") = Chr(65 + digital.Dedo)
                    ' Joins identifier and finger, e.g. identifier 10 and finger 2 give "10 - 2";
                    ' the local grid instead reads this column from the database.
                    linha("TemplateCodigo") = funcionario.NumeroIdentificador & " - " & digital.Dedo

                    tabela.Rows.Add(linha)
                Next
            Next

            With dgvDIGITAIS_EQUIPAMENTO
                .DataSource = tabela
                .Columns("NumeroIdentificador").HeaderText = m_traducao.TraduzPalavra("Nº Identificador", False, False, "")
                .Columns("NumeroIdentificador").Width = 120
                ' Column lookups are written in the bound column's own case: Mono's DataGridView
                ' matches column names case-sensitively.
                .Columns("Nome").HeaderText = m_traducao.TraduzPalavra("Nome", False, False, "")
                .Columns("Nome").Width = 230
                .Columns("DedoNome").HeaderText = m_traducao.TraduzPalavra("Dedo", False, False, "")
                .Columns("DedoNome").Width = 50

                .Columns("TemplateCodigo").Visible = False
                .Columns("Dedo").Visible = False
                .Columns("Template").Visible = False
                .Columns("TamanhoTemplate").Visible = False
            End With

            lblT_EQUIP.Text = tabela.Rows.Count.ToString()

            If (tabela.Rows.Count > 0) Then
                AgruparBiometriasFuncionario(dgvDIGITAIS_EQUIPAMENTO, 0)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Replaces the grid's selection with every row sharing the identifier of the given row, so the
    ''' actions work on whole employees.
    ''' </summary>
    Private Sub AgruparBiometriasFuncionario(ByRef grade As DataGridView, linha As Integer)

        ' Indexes out of range, such as -1 from a header click, change nothing.
        If Not (linha >= 0 And linha < grade.Rows.Count) Then
            Exit Sub
        End If

        With grade
            If .Rows.Count = 0 Then
                Exit Sub
            End If

            Dim NumeroIdentificador As String = .Rows(linha).Cells("NumeroIdentificador").Value.ToString()

            ' A row with an empty identifier leaves the selection unchanged.
            If NumeroIdentificador.Length = 0 Then
                Exit Sub
            End If

            For i As Integer = 0 To .Rows.Count - 1
                ' Value.Equals compares the cell's own object with the string, so a row matches
                ' only when its cell holds a String with the same text.
                .Rows(i).Selected = .Rows(i).Cells("NumeroIdentificador").Value.Equals(NumeroIdentificador)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Switches all action buttons together and shows or hides the waiting panel. Enabling also
    ''' clears m_cancelou, and disabling turns the cancel button back on after a previous cancel
    ''' turned it off.
    ''' </summary>
    Private Sub HabilitarBotoes(ByVal habilitar As Boolean)
        btnAPAGAR_LOCAL.Enabled = habilitar
        btnENVIAR.Enabled = habilitar
        btnAPAGAR_EQUIP.Enabled = habilitar
        btnLISTAR.Enabled = habilitar
        btnRECEBER.Enabled = habilitar

        If (habilitar) Then
            m_cancelou = False
            pnlCOMUNICANDO.Visible = False
        Else
            btnCANCELAR_COMU.Enabled = True
            pnlCOMUNICANDO.Visible = True
        End If

        btnMARCAR_LOCAL.Enabled = habilitar
        btnDESMARCAR_LOCAL.Enabled = habilitar

        btnMARCAR_EQUIP.Enabled = habilitar
        btnDESMARCAR_EQUIP.Enabled = habilitar
    End Sub

    ''' <summary>
    ''' Builds a warning naming the skipped identifiers. The "s" suffix is added to the words only
    ''' when more than one is listed.
    ''' </summary>
    Private Sub MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados As List(Of String))

        Dim builder As New StringBuilder()

        With builder
            .AppendFormat("Não foi possível encontrar no banco de dados o{0} funcionário{0} cadastrado{0} com o{0} seguinte{0} Nº Identificador:",
                         If(listaFuncionariosNaoCadastrados.Count = 1, "", "s"))
            .AppendLine()
            .AppendLine()

            For i As Integer = 0 To listaFuncionariosNaoCadastrados.Count - 1
                ' At most 10 identifiers are listed: with 12 skipped, the first 10 appear,
                ' followed by "Entre outros...".
                If i >= 10 Then
                    .AppendLine("Entre outros...")
                    Exit For
                End If

                .AppendLine(listaFuncionariosNaoCadastrados(i))
            Next

            .AppendLine()
            .AppendLine("Portanto, suas biometrias não foram recebidas.")
        End With

        ModPublico.Mensagem(builder.ToString(), MsgBoxStyle.Exclamation)
    End Sub

#End Region

End Class
