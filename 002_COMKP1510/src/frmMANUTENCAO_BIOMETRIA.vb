' Lets an operator compare, copy and delete fingerprint templates kept in two places: the local
' database (rows whose template code starts with KP) and a KP1510 device reached through
' ComunicacaoKP1510. Each grid is refilled from its source after an operation changes it. Device
' calls run on a pool thread through DelegateComunicacao while the UI thread polls and pumps
' messages. The shared cancelou flag is set by the cancel button, checked inside the loops, and
' cleared only by HabilitarBotoes(True), so each operation reads it before re-enabling the
' buttons.
Imports System.Text.Encoding
Imports Secullum.DBA

Public Class frmMANUTENCAO_BIOMETRIA

    ''' <summary>
    ''' WithEvents so AtualizarStatusComunicacao receives its status text; it is built in Load only
    ''' after the configuration has loaded.
    ''' </summary>
    Private WithEvents comunicacao As ComunicacaoKP1510
    ''' <summary>
    ''' Saves received templates in btnRECEBER_Click and is told to stop by the cancel button.
    ''' </summary>
    Private funcionariosDigitais As New FuncionariosDigitais
    ''' <summary>
    ''' Set only by btnCANCELAR_COMU_Click and cleared only by HabilitarBotoes(True).
    ''' </summary>
    Private cancelou As Boolean

    ''' <summary>
    ''' Signature with no arguments and no return, so each device call is wrapped in a lambda that
    ''' writes its result to a local of the caller.
    ''' </summary>
    Private Delegate Sub DelegateComunicacao()

    ''' <summary>
    ''' The panel is visible only between HabilitarBotoes(False) and HabilitarBotoes(True), so the
    ''' form cannot close while an operation is running.
    ''' </summary>
    Private Sub frmMANUTENCAO_BIOMETRIA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If pnlCOMUNICANDO.Visible = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmMANUTENCAO_BIOMETRIA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'posiciona painel
        CentralizaObjeto(pnlCOMUNICANDO, Me)
        ' On failure the message is shown and End terminates the whole application, not just this
        ' form.
        If CarregaConfigs() = False Then
            Mensagem("Arquivo de configurações não encontrado", vbExclamation)
            End
        End If
        ' In text-file mode every device button is disabled, leaving only the local grid usable.
        If ArquivoTexto = True Then
            btnAPAGAR_EQUIP.Enabled = False
            btnENVIAR.Enabled = False
            btnRECEBER.Enabled = False
            btnLISTAR.Enabled = False
        End If
        'chama sub para atualizar a grade com as digitais do sistema
        AtualizaGridSistema()

        'cria nova instância da classe de comunicação com o equipamento, passando o endereço de IP
        comunicacao = New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)

    End Sub
    Private Sub btnLISTAR_Click(sender As Object, e As EventArgs) Handles btnLISTAR.Click
        'chama sub que lista as digitais do equipamento
        AtualizaListaDigitaisEquipamento()

    End Sub

    Private Sub btnAPAGAR_EQUIP_Click(sender As Object, e As EventArgs) Handles btnAPAGAR_EQUIP.Click
        Dim resultado As ComunicacaoKP1510.ResultadoComunicacao
        If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0 Then Exit Sub

        If MsgBox("Deseja apagar as digitais selecionadas?", vbQuestion + vbYesNo) <> vbYes Then Exit Sub

        ' Each finger is its own grid row, so one PIS can appear here once per selected finger.
        Dim listaFuncionariosParaApagar As New List(Of String)

        btnCANCELAR_COMU.Visible = True
        lblINFO.Text = "Apagando biometrias"
        HabilitarBotoes(False)
        Application.DoEvents()

        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows
            listaFuncionariosParaApagar.Add(linha.Cells("n_pis").Value.ToString())
        Next

        Dim delegado As New DelegateComunicacao(
            Sub()
                resultado = comunicacao.ApagarBiometria(listaFuncionariosParaApagar)
            End Sub)
        ' BeginInvoke runs the lambda on a thread pool thread, and the callback calls EndInvoke to
        ' finish the asynchronous call.
        Dim ar As IAsyncResult = delegado.BeginInvoke(Sub(ar_) delegado.EndInvoke(ar_), Nothing)

        ' Polls every 100 ms and pumps messages so the UI stays responsive and the cancel button
        ' and status Invoke can be handled; resultado is read only after completion.
        Do While Not ar.IsCompleted
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop
        HabilitarBotoes(True)

        If resultado = ComunicacaoKP1510.ResultadoComunicacao.OK Then
            AtualizaListaDigitaisEquipamento()
        ElseIf resultado = ComunicacaoKP1510.ResultadoComunicacao.PessoaNaoEncontrado Then
            ' Some deletions may still have succeeded, so the device list is refreshed in this
            ' case too.
            Mensagem("Alguns funcionários não existem no equipamento, portanto, suas digitais não foram apagadas", vbExclamation)
            AtualizaListaDigitaisEquipamento()
        Else
            MsgBox(RetornaMensagemErro(resultado), vbCritical)
        End If

    End Sub

    ''' <summary>
    ''' Copies the selected device templates into the local database, skipping any PIS with no
    ''' matching employee.
    ''' </summary>
    Private Sub btnRECEBER_Click(sender As Object, e As EventArgs) Handles btnRECEBER.Click
        If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0 Then Exit Sub

        Dim table As New DataTable
        Dim funcionarios_nao_cadastrados As New List(Of String)
        Dim interrompido As Boolean = False

        lblINFO.Text = "Recebendo biometrias"
        HabilitarBotoes(False)
        btnCANCELAR_COMU.Visible = False
        Application.DoEvents()

        ' Column order matches the Rows.Add arguments below and the table handed to SalvaDigital.
        table.Columns.Add("n_pis", GetType(String))
        table.Columns.Add("template_codigo", GetType(String))
        table.Columns.Add("template", GetType(String))
        table.Columns.Add("dedo", GetType(Integer))

        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows
            ' PreencheTabelaEquipamento sets nome to an empty string when no employee has that
            ' PIS, which marks the row as not registered.
            If String.IsNullOrEmpty(linha.Cells("nome").Value.ToString()) Then
                funcionarios_nao_cadastrados.Add(linha.Cells("n_pis").Value.ToString)
            Else
                ' The finger letter is turned back into its index: "C" gives Asc 67, and 67 minus
                ' 65 gives 2, the reverse of the Chr(65 + n) in AtualizaGridSistema.
                table.Rows.Add(linha.Cells("n_pis").Value.ToString,
                               linha.Cells("template_codigo").Value.ToString,
                               linha.Cells("template").Value.ToString,
                               (Asc(linha.Cells("dedo").Value.ToString) - 65).ToString)

                ' A cancel drops the whole batch: with interrompido set, nothing at all is saved.
                If cancelou Then
                    interrompido = True
                    Exit For
                End If

                Application.DoEvents()
            End If
        Next

        If Not interrompido Then
            funcionariosDigitais.SalvaDigital(table)

            ' The list of unknown PIS numbers is shown only when the run was not cancelled.
            If funcionarios_nao_cadastrados.Count > 0 And cancelou = False Then
                MostrarMensagemFuncionariosNaoCadastrados(funcionarios_nao_cadastrados)
            End If
            AtualizaGridSistema()
        End If
        If cancelou Then MsgBox("Processo cancelado", vbExclamation)
        HabilitarBotoes(True)

    End Sub

    Private Sub btnENVIAR_Click(sender As Object, e As EventArgs) Handles btnENVIAR.Click
        Dim resultado As ComunicacaoKP1510.ResultadoComunicacao
        Dim lista As New DataTable

        btnCANCELAR_COMU.Visible = True
        lblINFO.Text = "Enviando biometrias"
        HabilitarBotoes(False)
        Application.DoEvents()

        'cria as colunas para receber a digital
        lista.Columns.Add("template_codigo", GetType(String))
        ' Column order must match the Rows.Add arguments below: template code, template, PIS,
        ' finger index.
        lista.Columns.Add("template", GetType(String))
        lista.Columns.Add("n_pis", GetType(String))
        lista.Columns.Add("dedo", GetType(String))

        ' Only rows selected in the local grid are sent; the finger letter is converted back to an
        ' index as in btnRECEBER_Click.
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
            'adiciona a linha a lista
            lista.Rows.Add(linha.Cells("template_codigo").Value.ToString,
                           linha.Cells("template").Value.ToString,
                           linha.Cells("n_pis").Value.ToString,
                           (Asc(linha.Cells("dedo").Value.ToString) - 65).ToString)
        Next

        'chama o processo de comunicação para enviar
        Dim delegado As New DelegateComunicacao(
            Sub()
                resultado = comunicacao.EnviarDigitais(lista)
            End Sub)
        Dim ar As IAsyncResult = delegado.BeginInvoke(Sub(ar_) delegado.EndInvoke(ar_), Nothing)

        Do While Not ar.IsCompleted
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop
        HabilitarBotoes(True)
        ' After a successful or partial send, the device list is reloaded so the operator sees
        ' what arrived.
        If resultado = ComunicacaoKP1510.ResultadoComunicacao.OK Then
            AtualizaListaDigitaisEquipamento()
        ElseIf resultado = ComunicacaoKP1510.ResultadoComunicacao.PessoaNaoEncontrado Then
            Mensagem("Alguns funcionários não existem no equipamento, portanto, suas digitais não foram enviadas", vbExclamation)
            AtualizaListaDigitaisEquipamento()
        Else
            MsgBox(RetornaMensagemErro(resultado), vbCritical)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected local templates one row at a time, stopping early after a cancel; rows
    ''' already deleted stay deleted.
    ''' </summary>
    Private Sub btnAPAGAR_LOCAL_Click(sender As Object, e As EventArgs) Handles btnAPAGAR_LOCAL.Click
        If dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0 Then Exit Sub

        If MsgBox("Deseja apagar as digitais selecionadas?", vbQuestion + vbYesNo) <> vbYes Then Exit Sub

        ' In text-file mode the buttons and the communication panel are left untouched.
        If ArquivoTexto = False Then HabilitarBotoes(False)
        btnCANCELAR_COMU.Visible = False
        lblINFO.Text = "Apagando digitais"
        Application.DoEvents()

        ' One connection is reused for every delete in the loop.
        Dim bd = New BancoDeDados()
        Dim conexao = bd.RetornaConexao

        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
            ' Only the selected row's template is removed; the employee's other fingers and codes
            ' not starting with KP stay.
            conexao.Inicia_Delete("funcionarios_digitais")
            ' A row is matched by employee id together with template code.
            conexao.Insere_Where("funcionario_id", CInt(linha.Cells("funcionario_id").Value), TiposCampos.tcInteiro, "=")
            conexao.Insere_Where("template_codigo", linha.Cells("template_codigo").Value.ToString)
            conexao.Atualiza()

            ' Checked after the current delete, so the row in progress is always finished.
            If cancelou Then Exit For

            Application.DoEvents()
        Next
        ' The grid is reloaded even after a cancel, so it shows exactly which rows remain.
        AtualizaGridSistema()
        If cancelou Then MsgBox("Processo cancelado", vbExclamation)
        If ArquivoTexto = False Then HabilitarBotoes(True)

    End Sub

    ''' <summary>
    ''' Raises the flag and asks both the device connection and the local saver to stop; the loops
    ''' notice the flag on their next check.
    ''' </summary>
    Private Sub btnCANCELAR_COMU_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_COMU.Click
        cancelou = True
        comunicacao.CancelarComunicacao()
        funcionariosDigitais.Cancelar()
        ' Disabled so the cancel runs once; HabilitarBotoes(False) enables it again for the next
        ' operation.
        btnCANCELAR_COMU.Enabled = False

    End Sub

    Private Sub btnMARCAR_LOCAL_Click(sender As Object, e As EventArgs) Handles btnMARCAR_LOCAL.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = True
        Next

    End Sub

    Private Sub btnDESMARCAR_LOCAL_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_LOCAL.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = False
        Next

    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = False
        Next

    End Sub

    Private Sub btnMARCAR_EQUIP_Click(sender As Object, e As EventArgs) Handles btnMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = True
        Next

    End Sub

    Private Sub dgvDIGITAIS_SISTEMA_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDIGITAIS_SISTEMA.CellClick
        ' Posted, so that the grouping runs after the grid has applied its own click selection.
        BeginInvoke(New MethodInvoker(Sub() AgruparLista(dgvDIGITAIS_SISTEMA, e.RowIndex)))

    End Sub

    Private Sub dgvDIGITAIS_EQUIPAMENTO_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDIGITAIS_EQUIPAMENTO.CellClick
        BeginInvoke(New MethodInvoker(Sub() AgruparLista(dgvDIGITAIS_EQUIPAMENTO, e.RowIndex)))

    End Sub

    ''' <summary>
    ''' Invoke marshals the text onto the UI thread, since the event can be raised during device
    ''' calls running on the pool thread; the DoEvents polling loop lets that Invoke complete.
    ''' </summary>
    Private Sub AtualizarStatusComunicacao(ByVal status As String) Handles comunicacao.AtualizarStatusComunicacao
        Invoke(
           Sub()
               lblINFO.Text = status
           End Sub)

    End Sub

    ''' <summary>
    ''' Selects every row that shares the clicked row's PIS and deselects all others, so one click
    ''' selects all of an employee's fingers.
    ''' </summary>
    Private Sub AgruparLista(ByRef Grade As DataGridView, Linha As Integer)
        If Linha >= 0 And Linha < Grade.Rows.Count Then
            With Grade
                If .Rows.Count = 0 Then Exit Sub
                Dim pis = .Rows(Linha).Cells("n_pis").Value
                ' A row with an empty PIS triggers no grouping, so the grid's own selection stays
                ' as it is.
                If pis.ToString.Length = 0 Then Exit Sub

                ' Equals compares the cell objects, so rows are grouped only when their PIS values
                ' have the same type and content.
                For i As Integer = 0 To .Rows.Count - 1
                    If .Rows(i).Cells("n_pis").Value.Equals(pis) Then
                        'destaca a linha
                        .Rows(i).Selected = True
                    Else
                        'desmarca a linha
                        .Rows(i).Selected = False
                    End If
                Next i

            End With
        End If

    End Sub

    ''' <summary>
    ''' Fetches the device's template list off the UI thread, then fills the device grid on the UI
    ''' thread.
    ''' </summary>
    Private Sub AtualizaListaDigitaisEquipamento()
        Dim resultado As ComunicacaoKP1510.ResultadoComunicacao
        Dim lista As DataTable = Nothing

        lblINFO.Text = "Listando biometrias"
        HabilitarBotoes(False)
        btnCANCELAR_COMU.Visible = False
        Application.DoEvents()

        ' lista is captured by the lambda and filled by ListarBiometrias; it is read only after
        ' the call completes.
        Dim delegado As New DelegateComunicacao(
            Sub()
                resultado = comunicacao.ListarBiometrias(lista)
            End Sub)

        Dim ar As IAsyncResult = delegado.BeginInvoke(Sub(ar_) delegado.EndInvoke(ar_), Nothing)

        Do While Not ar.IsCompleted
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop

        ' On any result other than OK, the grid keeps its previous contents.
        If resultado <> ComunicacaoKP1510.ResultadoComunicacao.OK Then
            MsgBox(RetornaMensagemErro(resultado), vbCritical)
        Else
            PreencheTabelaEquipamento(lista)
        End If
        HabilitarBotoes(True)

    End Sub

    ''' <summary>
    ''' The {0} slots add the plural "s" only when more than one PIS is listed.
    ''' </summary>
    Private Sub MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados As List(Of String))
        Dim msg As New System.Text.StringBuilder
        msg.AppendFormat("Não foi possível encontrar no banco de dados o{0} funcionário{0} cadastrado{0} com o{0} seguinte{0} Nº PIS/PASEP:", If(listaFuncionariosNaoCadastrados.Count = 1, "", "s"))
        msg.AppendLine()
        msg.AppendLine()

        For i As Integer = 0 To listaFuncionariosNaoCadastrados.Count - 1
            ' At most ten PIS are printed: with 12 entries, indices 0 to 9 are shown, then index
            ' 10 adds "Entre outros..." and stops.
            If i >= 10 Then
                msg.AppendLine("Entre outros...")
                Exit For
            End If
            msg.AppendLine(listaFuncionariosNaoCadastrados(i))
        Next

        msg.AppendLine()
        msg.AppendLine("Portanto, suas biometrias não foram recebidas.")

        MsgBox(msg.ToString, vbExclamation)
    End Sub

    ''' <summary>
    ''' Reloads the local grid with the KP templates of employees not marked invisible, ordered by
    ''' PIS and finger.
    ''' </summary>
    Private Sub AtualizaGridSistema()
        Dim bd = New BancoDeDados()
        Dim conexao = bd.RetornaConexao

        ' Template bytes and the finger index come back under aliases so string versions can be
        ' added under the names the grid and other methods use.
        Dim table = conexao.RetornaTabela(
            "select fd.funcionario_id, f.n_pis, f.nome, fd.template as temp, fd.dedo as dedotemp, " &
            "fd.template_codigo " &
            "from funcionarios_digitais fd inner join funcionarios f on f.id = fd.funcionario_id " &
            "where fd.template_codigo like 'KP%' and f.invisivel = " & conexao.BooleanSQL(False) & " " &
            "order by f.n_pis, fd.dedo", 0)

        table.Columns.Add("template", GetType(String))
        table.Columns.Add("dedo", GetType(String))

        Dim byteArray As Byte()

        ' Each template is stored as bytes and decoded as ASCII text, the form in which it is sent
        ' to the device.
        For Each row As DataRow In table.Rows
            byteArray = row("temp")
            row("template") = ASCII.GetString(byteArray)

            If Not IsDBNull(row("dedotemp")) Then
                ' Finger index 0 shows as "A", 1 as "B" and so on; a null finger leaves the cell
                ' empty.
                row("dedo") = Chr(65 + CInt(row("dedotemp")))
            End If
        Next

        ' The raw columns are dropped so the grid binds only to the string columns.
        table.Columns.Remove("temp")
        table.Columns.Remove("dedotemp")
        dgvDIGITAIS_SISTEMA.DataSource = table

        ' These columns stay in the data for the send and delete handlers but are hidden from
        ' view.
        dgvDIGITAIS_SISTEMA.Columns("template").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("template_codigo").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("funcionario_id").Visible = False

        dgvDIGITAIS_SISTEMA.Columns("n_pis").HeaderText = "Nº PIS/PASEP"
        dgvDIGITAIS_SISTEMA.Columns("n_pis").Width = 100

        dgvDIGITAIS_SISTEMA.Columns("nome").HeaderText = "Nome"
        dgvDIGITAIS_SISTEMA.Columns("nome").Width = 330

        dgvDIGITAIS_SISTEMA.Columns("dedo").HeaderText = "Dedo"
        dgvDIGITAIS_SISTEMA.Columns("dedo").Width = 50

        lblT_LOCAL.Text = table.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Adds the employee name to each device row by looking up its PIS in the database, one query
    ''' per row.
    ''' </summary>
    Private Sub PreencheTabelaEquipamento(ByRef lista As DataTable)
        Dim bd = New BancoDeDados()

        ' An empty nome later tells btnRECEBER_Click that the PIS has no employee.
        lista.Columns.Add("nome", GetType(String))

        For Each row As DataRow In lista.Rows
            ' Single quotes in the PIS are doubled so the value stays inside the SQL string
            ' literal.
            Using table = bd.RetornaTabela("select nome from funcionarios where n_pis = '" & Replace(row("n_pis").ToString, "'", "''") & "'")
                If table.Rows.Count > 0 Then
                    row("nome") = table.Rows(0)("nome").ToString
                Else
                    ' No match: the empty name marks the row as unregistered.
                    row("nome") = ""
                End If
            End Using

            If cancelou Then Exit For

            Application.DoEvents()
        Next

        ' Sorting the default view makes the bound grid show each employee's fingers together,
        ' which suits AgruparLista.
        lista.DefaultView.Sort = "n_pis asc, dedo asc"
        dgvDIGITAIS_EQUIPAMENTO.DataSource = lista

        dgvDIGITAIS_EQUIPAMENTO.Columns("template").Visible = False
        dgvDIGITAIS_EQUIPAMENTO.Columns("template_codigo").Visible = False

        dgvDIGITAIS_EQUIPAMENTO.Columns("n_pis").HeaderText = "Nº PIS/PASEP"
        dgvDIGITAIS_EQUIPAMENTO.Columns("n_pis").Width = 100

        dgvDIGITAIS_EQUIPAMENTO.Columns("nome").HeaderText = "Nome"
        dgvDIGITAIS_EQUIPAMENTO.Columns("nome").Width = 240

        dgvDIGITAIS_EQUIPAMENTO.Columns("dedo").HeaderText = "Dedo"
        dgvDIGITAIS_EQUIPAMENTO.Columns("dedo").Width = 50

        lblT_EQUIP.Text = lista.Rows.Count.ToString

    End Sub

    ''' <summary>
    ''' Switches the whole form between the idle and busy states.
    ''' </summary>
    Private Sub HabilitarBotoes(habilitar As Boolean)
        btnAPAGAR_LOCAL.Enabled = habilitar
        btnENVIAR.Enabled = habilitar
        btnAPAGAR_EQUIP.Enabled = habilitar
        btnLISTAR.Enabled = habilitar
        btnRECEBER.Enabled = habilitar
        If habilitar Then
            ' Clearing the flag here means callers must check cancelou before re-enabling the
            ' buttons, as the receive and local-delete handlers do.
            cancelou = False
            pnlCOMUNICANDO.Visible = False
        Else
            ' Enabled again because a previous cancel left it disabled.
            btnCANCELAR_COMU.Enabled = True
            pnlCOMUNICANDO.Visible = True
        End If
        btnMARCAR_LOCAL.Enabled = habilitar
        btnDESMARCAR_LOCAL.Enabled = habilitar
        btnMARCAR_EQUIP.Enabled = habilitar
        btnDESMARCAR_EQUIP.Enabled = habilitar

    End Sub

End Class
