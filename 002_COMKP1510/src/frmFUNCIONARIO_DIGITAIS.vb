''' <summary>
''' Lets an operator capture, store and delete fingerprints for one employee, and send them to or
''' erase them from the equipment through _kp1510. On load the employee's name and PIS are read by
''' FuncionarioId. The grid dgvGRADE is refilled from funcionarios_digitais after each save or
''' delete, and it decides which finger is captured, enforces the ten-finger limit and supplies what
''' gets sent. A capture session fixes one finger and collects three scans from the AxZKFPEngX1
''' scanner control into _listaDigitaisCapturadas on a worker thread; only the best-quality scan is
''' saved. Equipment communication runs on a second thread, and the form refuses to close while that
''' thread is alive.
''' </summary>
Public Class frmFUNCIONARIO_DIGITAIS
    Public Property FuncionarioId As Integer
    Private WithEvents _kp1510 As ComunicacaoKP1510

    ''' <summary>
    ''' One scan held in memory until the session is saved; Template is the scanner's string form,
    ''' used both to match the next scan and for storage.
    ''' </summary>
    Private Class Digital
        Public Property Imagem As Image
        Public Property Template As String
        Public Property Qualidade As Integer
        Public Property Dedo As Short
        Public Property TemplateCodigo As String
    End Class

    Private Enum QualidadeDaTemplate
        Boa = 0
        Insuficiente = 1
        Erro = 2
    End Enum

    ''' <summary>
    ''' Scans of the current session, oldest first; the last entry is the reference that
    ''' CompararDigitais matches the next scan against, and the list is cleared whenever a capture
    ''' screen opens.
    ''' </summary>
    Private _listaDigitaisCapturadas As New List(Of Digital)
    ''' <summary>
    ''' Set False by the capture thread before it starts and True by OnCapture; the thread polls it
    ''' every 50 ms, so it is the only hand-off between the scanner event and the worker.
    ''' </summary>
    Private _capturouDigital As Boolean

    Private _funcionarioPis As String
    ''' <summary>
    ''' Zero-based finger index for the current session; it goes into the template code and the
    ''' saved record, and the grid shows it as a letter.
    ''' </summary>
    Private _dedoNumero As Short

    Private _threadCaptura As System.Threading.Thread
    Private _threadComunicacao As System.Threading.Thread

    ''' <summary>
    ''' Compared with the grid's row count, that is, the fingers already stored for this employee.
    ''' </summary>
    Private Const LIMITE_MAXIMO_DIGITAIS_EQUIPAMENTO As Integer = 10
    ''' <summary>
    ''' A session is saved only once this many scans exist, and further scans are refused.
    ''' </summary>
    Private Const LIMITE_MAXIMO_DIGITAIS_CAPTURADAS_POR_DEDO As Integer = 3

    Private Sub frmFUNCIONARIO_DIGITAIS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' End stops the whole application, not just this form, when the employee row or name is
        ' missing.
        If Not CarregarDadosFuncionario() Then
            MsgBox("Funcionário não encontrado no banco de dados", MsgBoxStyle.Exclamation)
            End
        End If

        If Not CarregaConfigs() Then
            ' Without configuration the form still works locally; only equipment communication is
            ' disabled.
            Mensagem("Arquivo de configurações não encontrado. Antes de comunicar, é necessário configurar o equipamento.", MsgBoxStyle.Exclamation)
            btnCOMUNICAR.Enabled = False
        End If

        ' Created even when configuration failed; the disabled communicate button keeps it unused
        ' in that case.
        _kp1510 = New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)

        AjustarTela()
    End Sub

#Region " BOTÕES PRINCIPAIS OK "

    Private Sub btnINCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnINCLUIR.Click
        If (dgvGRADE.Rows.Count >= LIMITE_MAXIMO_DIGITAIS_EQUIPAMENTO) Then
            MsgBox("O limite máximo de digitais para este equipamento foi atingido", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The next finger is the current row count: with fingers 0 and 1 stored, Incluir opens
        ' finger 2.
        AbrirTelaCaptura(BuscarProximoDedoDisponivel)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALTERAR.Click
        If dgvGRADE.CurrentRow Is Nothing Then
            Call Beep()
            Exit Sub
        End If

        ' Re-captures the finger of the selected row, taken from its hidden dedo column.
        AbrirTelaCaptura(BuscarDedoSelecionado)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXCLUIR.Click
        If dgvGRADE.Rows.Count = 0 Then
            Call Beep()
            Exit Sub
        End If

        ' The deletion panel always opens with the "last finger" option selected.
        optEXC_ULTIMO.Checked = True
        pnlEXCLUIR.Visible = True
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Call Beep()
            Exit Sub
        End If

        AbrirTelaCaptura(BuscarDedoSelecionado)
    End Sub

#End Region

#Region " TELA DE EXCLUIR "

    Private Sub btnEXC_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXC_OK.Click
        Cursor.Current = Cursors.WaitCursor

        ExcluirDigitais()
        ' The grid is reloaded after deleting because ExcluirDigitais reads row ids from the grid
        ' as it stands.
        AtualizarGridViewDigitais()

        pnlEXCLUIR.Visible = False

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnEXC_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXC_FECHAR.Click
        pnlEXCLUIR.Visible = False
    End Sub

#End Region

#Region " TELA DE CAPTURA "

    Private Sub btnCAPTURAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCAPTURAR.Click
        ' The three-scan limit is checked before the scanner is touched.
        If (_listaDigitaisCapturadas.Count >= LIMITE_MAXIMO_DIGITAIS_CAPTURADAS_POR_DEDO) Then
            MsgBox("O limite máximo de capturas foi atingido. Clique em OK para concluir o cadastro.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        If Not InicializarComunicacaoHamster() Then
            Cursor.Current = Cursors.Default
            ' Finalizing after a failed init releases anything the engine half-opened; it also
            ' costs the one-second pause.
            FinalizarComunicacaoHamster()

            MsgBox("Não foi possível inicializar comunicação com o scanner", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Locks every button and shows pnlAVISO so no second capture or save can start while the
        ' worker waits.
        PrepararComunicacaoTelaCaptura(True)

        ' The worker starts a capture and waits for OnCapture, then shuts the engine down and
        ' hands the UI restoration back to the form thread.
        _threadCaptura = New System.Threading.Thread(Sub()
                                                         _capturouDigital = False

                                                         CapturarDigital()

                                                         ' A scan rejected as a different finger returns from
                                                         ' OnCapture without setting the flag, so this loop
                                                         ' keeps waiting for another scan.
                                                         Do While Not _capturouDigital
                                                             System.Threading.Thread.Sleep(50)
                                                         Loop

                                                         FinalizarComunicacaoHamster()

                                                         ' Invoke is needed because controls must be changed
                                                         ' on the thread that created them.
                                                         Me.Invoke(Sub()
                                                                       PrepararComunicacaoTelaCaptura(False)
                                                                       Cursor.Current = Cursors.Default
                                                                   End Sub)
                                                     End Sub)
        _threadCaptura.Start()
    End Sub

    Private Sub btnAPAGAR_TODAS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAPAGAR_TODAS.Click
        LimparDigitais()
    End Sub

    Private Sub btnAPAGAR_ULTIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_ULTIMA.Click
        If (_listaDigitaisCapturadas.Count > 0) Then
            ' Removes the newest scan; if none remain, LimparDigitais also resets the large
            ' preview and the quality label.
            _listaDigitaisCapturadas.RemoveAt(_listaDigitaisCapturadas.Count - 1)
        End If

        If (_listaDigitaisCapturadas.Count = 0) Then
            LimparDigitais()
        Else
            AtualizarListaDigitaisCapturadas()
        End If
    End Sub

    Private Sub btnCAP_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCAP_OK.Click
        ' Example: with 2 scans the message asks for 3 and nothing is saved.
        If (_listaDigitaisCapturadas.Count < LIMITE_MAXIMO_DIGITAIS_CAPTURADAS_POR_DEDO) Then
            MsgBox("É necessário capturar " & LIMITE_MAXIMO_DIGITAIS_CAPTURADAS_POR_DEDO & " imagens para o cadastro", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Saves only the highest-quality scan, then reloads the grid so the new finger appears and
        ' counts toward the limits.
        SalvarDigital()
        AtualizarGridViewDigitais()

        pnlCAPTURA.Visible = False

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCAP_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCAP_FECHAR.Click
        pnlCAPTURA.Visible = False
    End Sub

#End Region

#Region " COMUNICAÇÃO "

    Private Sub frmFUNCIONARIO_DIGITAIS_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while sending or erasing runs; the user must wait or use
        ' btnCANCELAR_COMU.
        If _threadComunicacao IsNot Nothing AndAlso _threadComunicacao.IsAlive Then
            e.Cancel = True
            Exit Sub
        End If

        If _threadCaptura IsNot Nothing AndAlso _threadCaptura.IsAlive Then
            ' A capture thread still waiting is aborted, so its later Me.Invoke never runs against
            ' a closed form.
            _threadCaptura.Abort()
        End If

        ' Runs on every close, even when no capture was started, and adds the one-second pause.
        FinalizarComunicacaoHamster()
    End Sub

    Private Sub btnCOMUNICAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCOMUNICAR.Click
        pnlCOMUNICACAO.Visible = True
    End Sub

    Private Sub btnCOMU_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCOMU_OK.Click
        ' Read before the panel hides and captured by the worker lambda.
        Dim ehExclusao As Boolean = optCOM_EXCLUIR.Checked

        ' Erasing on the equipment is allowed with no local fingers; sending needs at least one
        ' grid row.
        If Not ehExclusao And Not TemDigitais() Then
            Mensagem("Não há digitais cadastradas para este funcionário", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        pnlCOMUNICACAO.Visible = False

        PrepararComunicacaoTelaPrincipal(True)

        _threadComunicacao = New System.Threading.Thread(Sub()
                                                             ' Result messages from EnviarExcluirDigitais are
                                                             ' raised on this worker thread.
                                                             EnviarExcluirDigitais(ehExclusao)

                                                             Me.Invoke(Sub()
                                                                           PrepararComunicacaoTelaPrincipal(False)
                                                                       End Sub)
                                                         End Sub)
        _threadComunicacao.Start()
    End Sub

    Private Sub btnCOMU_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCOMU_FECHAR.Click
        pnlCOMUNICACAO.Visible = False
    End Sub

    Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click
        If (_threadComunicacao IsNot Nothing AndAlso _threadComunicacao.IsAlive) Then
            ' Abort interrupts the equipment exchange wherever it stands; the UI is restored and
            ' the message shown even when no thread was running.
            _threadComunicacao.Abort()
        End If

        PrepararComunicacaoTelaPrincipal(False)

        Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
    End Sub

#End Region

#Region " HAMSTER "

    Private Sub AxZKFPEngX1_OnCapture(ByVal sender As System.Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnCaptureEvent) Handles AxZKFPEngX1.OnCapture
        ' A failed capture still sets the flag below, so the worker ends and the UI unlocks.
        If Not e.actionResult Then
            MsgBox("Falha ao capturar digital", MsgBoxStyle.Critical)
        Else
            ' Each scan after the first must match the previous one, so all three scans belong to
            ' the same finger.
            If (Not CompararDigitais()) Then
                MsgBox("Digital não é semelhante à última informada", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Order matters: ExtrairDigitalCapturada appends the scan that the two display methods
            ' then read as the last entry.
            ExtrairDigitalCapturada()
            AtualizarUltimaDigitalCapturada()
            AtualizarListaDigitaisCapturadas()
        End If

        _capturouDigital = True
    End Sub

    Private Sub AxZKFPEngX1_OnFeatureInfo(ByVal sender As System.Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnFeatureInfoEvent) Handles AxZKFPEngX1.OnFeatureInfo
        ' The engine's quality value 0, 1 or 2 is mapped onto QualidadeDaTemplate; a good reading
        ' shows no message.
        Select Case CType(e.aQuality, QualidadeDaTemplate)
            Case QualidadeDaTemplate.Insuficiente
                MsgBox("A imagem capturada não é de boa qualidade. Por favor, tente posicionar o dedo no centro do scanner", MsgBoxStyle.Exclamation)
                Exit Sub
            Case QualidadeDaTemplate.Erro
                MsgBox("Houve um erro ao capturar a digital. Por favor, tente novamente", MsgBoxStyle.Exclamation)
                Exit Sub
        End Select
    End Sub

#End Region

#Region " EVENTOS DO COMUNICADOR "

    Private Sub _kp1510_AtualizarStatusComunicacao(ByVal status As String) Handles _kp1510.AtualizarStatusComunicacao
        ' Já está sendo chamado com outra thread
        Me.Invoke(Sub()
                      lblINFO.Text = status
                  End Sub)
    End Sub

#End Region

#Region " MÉTODOS PRIVADOS "

    Private Sub AjustarTela()
        CentralizaObjeto(pnlCAPTURA, Me)
        ' pnlAVISO is centered inside pnlCAPTURA because it overlays the capture screen.
        CentralizaObjeto(pnlAVISO, pnlCAPTURA)
        CentralizaObjeto(pnlEXCLUIR, Me)
        CentralizaObjeto(pnlCOMUNICACAO, Me)
        CentralizaObjeto(pnlENVIA_DIGITAIS, Me)

        AtualizarGridViewDigitais()

        ' Corrigindo uma bobeira do Studio ...
        pnlCAPTURA.Left -= 3
        pnlCAPTURA.Top += 3

        ' In text-file mode the communicate button stays disabled;
        ' PrepararComunicacaoTelaPrincipal keeps it that way.
        If ArquivoTexto Then btnCOMUNICAR.Enabled = False
    End Sub

    Private Function CarregarDadosFuncionario() As Boolean
        Dim bd As New BancoDeDados

        ' FuncionarioId must be set before the form loads; it is concatenated into the query as an
        ' integer.
        Using dtDados As DataTable = bd.RetornaTabela("SELECT nome, n_pis FROM funcionarios WHERE id = " & FuncionarioId)

            ' Fails when no row exists or the name is null; the PIS column is not checked for
            ' null.
            If dtDados.Rows.Count = 0 OrElse IsDBNull(dtDados.Rows(0)(0)) Then Return False

            lblNOME.Text = dtDados.Rows(0)(0).ToString

            _funcionarioPis = dtDados.Rows(0)(1).ToString

            Return True
        End Using
    End Function

    Private Sub AbrirTelaCaptura(ByVal dedo As Short)
        ' The finger is fixed before the list is cleared, so every scan of this session carries
        ' it.
        _dedoNumero = dedo

        LimparDigitais()

        pnlCAPTURA.Visible = True
        pnlCAPTURA.BringToFront()
    End Sub

    Private Function BuscarProximoDedoDisponivel() As Short
        ' Stored fingers are zero-based, so the row count is the next index.
        Return CShort(dgvGRADE.Rows.Count)
    End Function

    Private Function BuscarDedoSelecionado() As Short
        ' Reads the dedo column even though it is hidden, so that column must stay in the grid's
        ' source.
        Return CShort(dgvGRADE.CurrentRow.Cells("dedo").Value)
    End Function

#Region " FUNCIONÁRIO DIGITAL POR PESSOA "

    Private Sub CapturarDigital()
        ' The result is delivered through OnCapture, which the capture thread waits on.
        AxZKFPEngX1.BeginCapture()
    End Sub

    Private Function MontarTemplateCodigo() As String
        Dim str As New System.Text.StringBuilder

        ' Example: PIS 123 and finger 2 give KP-123-2.
        str.Append("KP-")
        str.Append(_funcionarioPis)
        str.Append("-")
        str.Append(_dedoNumero)

        Return str.ToString
    End Function

    Private Function BuscarMelhorDigital() As Digital
        ' Starts from an empty Digital with quality 0, so a scan needs quality above 0 to be
        ' chosen and ties keep the earliest; if every scan has quality 0 the empty Digital, with
        ' no template, is returned.
        Dim dig As New Digital

        For Each capturada As Digital In _listaDigitaisCapturadas
            If capturada.Qualidade > dig.Qualidade Then
                dig = capturada
            End If
        Next

        Return dig
    End Function

    Private Function CompararDigitais() As Boolean
        ' The first scan has nothing to compare against and is accepted.
        If (_listaDigitaisCapturadas.Count = 0) Then Return True

        Dim templateStr As String = _listaDigitaisCapturadas(_listaDigitaisCapturadas.Count - 1).Template
        ' The template of the scan just taken is matched against the last stored one.
        Dim fingerTag As String = AxZKFPEngX1.GetTemplateAsString()

        Return AxZKFPEngX1.VerFingerFromStr(templateStr, fingerTag, False, False)
    End Function

    Private Sub ExtrairDigitalCapturada()
        Dim dig As New Digital
        Dim imagemBytes As New Object

        AxZKFPEngX1.GetFingerImage(imagemBytes)

        ' The engine fills imagemBytes with a byte array that becomes an Image through a
        ' MemoryStream; the stream stays open because Image.FromStream needs it for the image's
        ' lifetime.
        Dim imagemStream As New System.IO.MemoryStream(CType(imagemBytes, Byte()))

        dig.Imagem = Image.FromStream(imagemStream)
        dig.TemplateCodigo = MontarTemplateCodigo()
        dig.Template = AxZKFPEngX1.GetTemplateAsString()
        ' LastQuality refers to the scan just taken, the same one the template came from.
        dig.Qualidade = AxZKFPEngX1.LastQuality
        dig.Dedo = _dedoNumero

        _listaDigitaisCapturadas.Add(dig)
    End Sub

    Private Sub ExcluirDigitais()
        Dim funcDigitais As New FuncionariosDigitais
        Dim digitalId As Integer

        If optEXC_ULTIMO.Checked Then
            ' The grid is ordered by dedo, so the last row holds the highest finger.
            digitalId = CInt(dgvGRADE.Rows(dgvGRADE.Rows.Count - 1).Cells("id").Value)
            funcDigitais.ExcluirDigital(digitalId)
        Else
            ' Deletes every stored finger of this employee, one record per grid row.
            For idx As Integer = 0 To dgvGRADE.Rows.Count - 1
                digitalId = CInt(dgvGRADE.Rows(idx).Cells("id").Value)
                funcDigitais.ExcluirDigital(digitalId)
            Next
        End If
    End Sub

    Private Sub SalvarDigital()
        ' Only one of the session's scans is persisted; the others are discarded with the list.
        Dim dig As Digital = BuscarMelhorDigital()
        Dim funcDigitais As New FuncionariosDigitais
        Dim funcDig As FuncionariosDigitais.FuncionarioDigital

        funcDig.FuncionarioId = FuncionarioId
        funcDig.TemplateCodigo = dig.TemplateCodigo
        funcDig.Template = dig.Template
        funcDig.Dedo = dig.Dedo

        funcDigitais.SalvarDigital(funcDig)
    End Sub

    Private Sub AtualizarGridViewDigitais()
        Dim bd As New BancoDeDados
        Dim str As New System.Text.StringBuilder

        ' This column order fixes the indexes hidden below: n_pis, id, template_codigo, template
        ' and dedo are 0 to 4, and dedo_nome is added as 5.
        str.Append("SELECT f.n_pis, fd.id, fd.template_codigo, fd.template, fd.dedo ")
        str.Append("FROM funcionarios_digitais fd ")
        str.Append("INNER JOIN funcionarios f ON f.id = fd.funcionario_id ")
        str.Append("WHERE fd.funcionario_id = ")
        str.Append(FuncionarioId)
        str.Append(" ORDER BY fd.dedo")

        Using dt As DataTable = bd.RetornaTabela(str.ToString)

            dt.Columns.Add("dedo_nome", GetType(String))

            For idx As Integer = 0 To dt.Rows.Count - 1
                ' The finger index becomes a letter: 0 gives A, 3 gives D.
                dt.Rows(idx)("dedo_nome") = Chr(CInt(dt.Rows(idx)("dedo")) + 65)
            Next

            With dgvGRADE
                .DataSource = dt

                .Columns(0).Visible = False
                .Columns(1).Visible = False
                .Columns(2).Visible = False
                .Columns(3).Visible = False
                .Columns(4).Visible = False

                .Columns(5).HeaderText = "Dedo"
                .Columns(5).Visible = True

                ' Selecting the first row gives Alterar and double-click a current row right after
                ' a reload.
                If .Rows.Count > 0 Then .Rows(0).Selected = True
            End With

        End Using
    End Sub


#End Region

#Region " CAPTURA DO DEDO DO FUNCIONÁRIO "

    Private Sub AtualizarUltimaDigitalCapturada()
        ' Shows the newest scan large, together with its quality.
        imgDIG_PRINC.Image = _listaDigitaisCapturadas(_listaDigitaisCapturadas.Count - 1).Imagem
        lblQUALIDADE.Text = _listaDigitaisCapturadas(_listaDigitaisCapturadas.Count - 1).Qualidade.ToString
    End Sub


    Private Sub AtualizarListaDigitaisCapturadas()
        ' The controls of the previous list, with each quality label's bold font, are released.
        For Each controle As Control In pnlDIG_CAPS.Controls.Cast(Of Control).ToArray()
            If controle.Font IsNot pnlDIG_CAPS.Font Then controle.Font.Dispose()
            controle.Dispose()
        Next
        pnlDIG_CAPS.Controls.Clear()

        ' Each scan gets a 151-pixel slot with a title, an 87x100 picture, then the quality
        ' caption and value; the second scan (indice 1) starts at y 157.
        For indice As Integer = 0 To _listaDigitaisCapturadas.Count - 1
            Dim lblTitulo As New Label
            With lblTitulo
                .AutoSize = True
                .Location = New Point(8, 6 + 151 * indice)
                .Text = "Biometria " & (indice + 1).ToString
            End With

            pnlDIG_CAPS.Controls.Add(lblTitulo)

            Dim pic As New PictureBox
            With pic
                .BorderStyle = BorderStyle.FixedSingle
                .Size = New Size(87, 100)
                .SizeMode = PictureBoxSizeMode.Zoom
                .Location = New Point(11, 22 + 151 * indice)
                .Image = _listaDigitaisCapturadas(indice).Imagem
                .Name = "PictureBoxDig" & indice
            End With

            pnlDIG_CAPS.Controls.Add(pic)

            Dim lblLegenda As New Label
            With lblLegenda
                .AutoSize = True
                .Location = New Point(8, 125 + 151 * indice)
                .Text = "Qualidade"
            End With

            pnlDIG_CAPS.Controls.Add(lblLegenda)

            Dim lblQuality As New Label
            With lblQuality
                .AutoSize = False
                .Location = New Point(67, 125 + 151 * indice)
                .Size = New Size(31, 23)
                .TextAlign = ContentAlignment.TopRight
                ' A new bold font for each label, released by the disposal loop above at the next
                ' refresh.
                .Font = New Font(.Font, FontStyle.Bold)
                .Text = _listaDigitaisCapturadas(indice).Qualidade.ToString
            End With

            pnlDIG_CAPS.Controls.Add(lblQuality)
        Next
    End Sub

    Private Sub LimparDigitais()
        imgDIG_PRINC.Image = Nothing
        lblQUALIDADE.Text = "0"
        _listaDigitaisCapturadas.Clear()

        ' With the list empty, the rebuild just disposes the old thumbnails.
        AtualizarListaDigitaisCapturadas()
    End Sub

#End Region

#Region " CONTROLE DE COMUNICAÇÃO COM O SCANNER "

    Private Function InicializarComunicacaoHamster() As Boolean
        ' InitEngine returns 0 on success; any other value counts as failure.
        If AxZKFPEngX1.InitEngine() = 0 Then
            Return True
        End If

        Return False
    End Function

    Private Sub FinalizarComunicacaoHamster()
        AxZKFPEngX1.CancelCapture()
        AxZKFPEngX1.EndEngine()

        ' Espera um pouco para poder fechar a thread sem correr o risco de travar o 
        ' scanner
        System.Threading.Thread.Sleep(1000)
    End Sub

    Private Sub PrepararComunicacaoTelaCaptura(ByVal iniciaComunicacao As Boolean)
        ' The same flag drives every button, so passing False restores exactly what True disabled.
        btnINCLUIR.Enabled = Not iniciaComunicacao
        btnALTERAR.Enabled = Not iniciaComunicacao
        btnEXCLUIR.Enabled = Not iniciaComunicacao
        btnFECHAR.Enabled = Not iniciaComunicacao

        btnCAPTURAR.Enabled = Not iniciaComunicacao
        btnCAP_OK.Enabled = Not iniciaComunicacao
        btnCAP_FECHAR.Enabled = Not iniciaComunicacao
        btnAPAGAR_TODAS.Enabled = Not iniciaComunicacao
        btnAPAGAR_ULTIMA.Enabled = Not iniciaComunicacao

        pnlAVISO.Visible = iniciaComunicacao
        If iniciaComunicacao Then pnlAVISO.BringToFront()
    End Sub

    Private Sub PrepararComunicacaoTelaPrincipal(ByVal iniciaComunicacao As Boolean)
        btnINCLUIR.Enabled = Not iniciaComunicacao
        btnALTERAR.Enabled = Not iniciaComunicacao
        btnEXCLUIR.Enabled = Not iniciaComunicacao
        ' Left untouched in text-file mode so the button stays disabled.
        If Not ArquivoTexto Then btnCOMUNICAR.Enabled = Not iniciaComunicacao
        btnFECHAR.Enabled = Not iniciaComunicacao

        If iniciaComunicacao Then
            lblINFO.Text = "Comunicando..."
            pnlENVIA_DIGITAIS.Visible = True
            pnlENVIA_DIGITAIS.BringToFront()
        Else
            pnlENVIA_DIGITAIS.Visible = False
        End If
    End Sub

    Private Sub EnviarExcluirDigitais(ByVal ehExclusao As Boolean)
        Dim resposta As ComunicacaoKP1510.ResultadoComunicacao

        If ehExclusao Then
            ' Erasing sends only this employee's PIS.
            resposta = _kp1510.ApagarBiometria(MontarListaPis)
        Else
            ' Sending takes every finger in the grid, not just the last one captured.
            resposta = _kp1510.EnviarDigitais(MontarDataTableDigitais)
        End If

        ' OK and PessoaNaoEncontrado get their own messages; any other result is turned into text
        ' by RetornaMensagemErro.
        If resposta = ComunicacaoKP1510.ResultadoComunicacao.OK Then
            Mensagem("Digitais " & If(ehExclusao, "excluídas", "atualizadas") & " com êxito", MsgBoxStyle.Information)
            Exit Sub
        End If

        If resposta = ComunicacaoKP1510.ResultadoComunicacao.PessoaNaoEncontrado Then
            Mensagem("O funcionário não existe no equipamento, portanto, suas digitais não foram " & If(ehExclusao, "excluídas", "atualizadas"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Mensagem(RetornaMensagemErro(resposta), MsgBoxStyle.Critical)
    End Sub

    Private Function TemDigitais() As Boolean
        Return dgvGRADE.Rows.Count > 0
    End Function

    Private Function MontarListaPis() As List(Of String)
        Dim lista As New List(Of String)
        lista.Add(_funcionarioPis)

        Return lista
    End Function

    Private Function MontarDataTableDigitais() As DataTable
        Dim dtDigitais As New DataTable

        dtDigitais.Columns.Add("n_pis", GetType(String))
        dtDigitais.Columns.Add("template", GetType(String))
        dtDigitais.Columns.Add("dedo", GetType(Integer))

        Dim newRow As DataRow

        For indice As Integer = 0 To dgvGRADE.Rows.Count - 1
            newRow = dtDigitais.NewRow

            newRow("n_pis") = dgvGRADE.Rows(indice).Cells("n_pis").Value.ToString()
            ' The template column holds bytes in the grid; it is decoded as ASCII so the equipment
            ' receives the string form.
            newRow("template") = System.Text.Encoding.ASCII.GetString(CType(dgvGRADE.Rows(indice).Cells("template").Value, Byte()))
            ' The finger goes out as its numeric index, not the letter shown in the grid.
            newRow("dedo") = CInt(dgvGRADE.Rows(indice).Cells("dedo").Value)

            dtDigitais.Rows.Add(newRow)
        Next

        Return dtDigitais
    End Function

#End Region

#End Region

End Class
