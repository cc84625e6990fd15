' Drives a networked time clock through a single CZKEM SDK object, moving configuration, employer
' data, employees, punch records and fingerprint templates between the device, fixed-width text
' files in CaminhoAplicacao and the database. Every device operation opens with Conectar, which
' loads the five-line configuration file on first use, sets the communication and AES keys, opens
' TCP, sets the operator CPF and disables the device. Each one closes with Desconectar in a
' Finally block, which re-enables the device and disconnects. State shared across calls is
' m_configuracoes, which also carries the last NSR read, plus m_conectado and the public Cancelar
' flag that the long loops poll. Punch reading writes registros.txt and then saves the advanced
' NSR back to the configuration file, so later runs resume from it.
Imports System.IO
Imports Secullum.DBA
Imports Secullum.Traducao
Imports System.Text
Imports zkemkeeper

Public Class COMKP1510IN

#Region "Constantes"

    ''' <summary>
    ''' Serves as the number of finger slots, 0 through 9, that ObterBiometriasFuncionario queries
    ''' for each user. EnviarFuncionarios also uses it as the limit on how many failure lines it
    ''' collects.
    ''' </summary>
    Public Const QUANTIDADE_DE_DEDOS As Integer = 10

    ''' <summary>
    ''' Written as an integer into tipo_biometria when templates are saved, and used by
    ''' ApagaBiometrias to delete only rows of this type.
    ''' </summary>
    Public Const TIPO_BIOMETRIA_COMKP1510IN As String = "17"

    ''' <summary>
    ''' A criptografia de senha é feita em AES com chave de 16 bytes
    ''' </summary>
    Public Const CHAVE_AES_PADRAO As String = "<CHAVE_AES_AQUI>"

#End Region

#Region "Instancia Classes"

    ''' <summary>
    ''' Result of each public operation. When built by CriarRetornoErroComunicacao, MensagemErro
    ''' holds the translated text followed by a period. On success it is an empty string.
    ''' </summary>
    Public Class RetornoComunicacao
        Public Property Erro As Boolean
        Public Property MensagemErro As String
    End Class

    ''' <summary>
    ''' Every field except CodigoEquipamento is stored in the configuration file, one per line in
    ''' declaration order. UltimoNsr is kept as text and parsed with CInt wherever a number is
    ''' needed, so a non-numeric value makes that step throw.
    ''' </summary>
    Public Class DadosConfiguracoes
        Public Property CodigoEquipamento As Integer
        Public Property Porta As Integer
        Public Property EnderecoIp As String
        Public Property ChaveDeComunicacao As String
        Public Property CpfResponsavel As String
        Public Property UltimoNsr As String
    End Class

#End Region

#Region "Propriedades e Variaveis"

    ''' <summary>
    ''' Polled between items by EnviarFuncionarios, ReceberMarcacoes, SalvaBiometrias and
    ''' ApagaBiometrias. EnviarFuncionarios clears it when it stops on it, ReceberMarcacoes clears
    ''' it on entry, and the two database methods clear it on entry and exit.
    ''' </summary>
    Public Cancelar As Boolean

    ''' <summary>
    ''' True only between a Conectar that completed every step and the next Desconectar. It guards
    ''' against disconnecting a link that was never fully set up.
    ''' </summary>
    Dim m_conectado As Boolean
    ''' <summary>
    ''' One SDK object serves the whole lifetime of the instance; each operation connects and
    ''' disconnects it again.
    ''' </summary>
    Dim m_comunicacao As CZKEM
    ''' <summary>
    ''' Filled by SalvarArquivoConfiguracao, LerArquivoConfiguracao or lazily by Conectar. Once set,
    ''' Conectar does not reread the file, so changes made to the file afterwards are not seen by
    ''' this instance.
    ''' </summary>
    Dim m_configuracoes As COMKP1510IN.DadosConfiguracoes
    Private m_traducao As New Traducao

#End Region

#Region "Construtores"

    ''' <summary>
    ''' Only creates the SDK object; no connection is made until an operation calls Conectar.
    ''' </summary>
    Public Sub New()
        m_comunicacao = New CZKEM()
    End Sub

#End Region

#Region "Arquivos"

    ''' <summary>
    ''' Writes IP, port, communication key, CPF and last NSR, one per line, in the order
    ''' LerArquivoConfiguracao reads them back. The device number is not stored. Returns False after
    ''' logging if writing throws.
    ''' </summary>
    Public Function SalvarArquivoConfiguracao(configuracoes As COMKP1510IN.DadosConfiguracoes) As Boolean
        ' This runs before the Try, so the in-memory configuration changes even when writing the
        ' file fails.
        m_configuracoes = configuracoes

        Try
            ' False for append means the file is overwritten each time rather than extended.
            Using writer As New StreamWriter(RetornarCaminhoArquivoConfigs(), False, Encoding.Default)
                writer.WriteLine(configuracoes.EnderecoIp)
                writer.WriteLine(configuracoes.Porta)
                writer.WriteLine(configuracoes.ChaveDeComunicacao)
                writer.WriteLine(configuracoes.CpfResponsavel)
                writer.WriteLine(configuracoes.UltimoNsr)
            End Using
        Catch ex As Exception
            GravarErro(ex)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns False, leaving the caller's variable untouched, when the file does not exist. Also
    ''' returns False after logging when any read or parse throws, for instance a non-numeric port
    ''' line.
    ''' </summary>
    Public Function LerArquivoConfiguracao(ByRef dadosConfigs As COMKP1510IN.DadosConfiguracoes) As Boolean

        Try
            Dim caminhoArquivoConfigs As String = RetornarCaminhoArquivoConfigs()

            If Not File.Exists(caminhoArquivoConfigs) Then
                Return False
            End If

            ' The parameter is ByRef, so the caller's variable already points to this new object
            ' before reading starts. When Conectar passes m_configuracoes, the field itself is
            ' replaced here.
            dadosConfigs = New COMKP1510IN.DadosConfiguracoes()

            Using reader As New StreamReader(caminhoArquivoConfigs, System.Text.Encoding.UTF8)
                With dadosConfigs
                    .EnderecoIp = reader.ReadLine()
                    .Porta = CInt(reader.ReadLine())
                    .ChaveDeComunicacao = reader.ReadLine()
                    .CpfResponsavel = reader.ReadLine()
                    .UltimoNsr = reader.ReadLine()
                    ' The device number does not come from the file; it is taken from
                    ' NumeroEquipamento on every read.
                    .CodigoEquipamento = NumeroEquipamento
                End With
            End Using
        Catch ex As Exception
            GravarErro(ex)
            Return False
        End Try

        ' Reached only after a complete read, so the stored configuration is set just on success.
        m_configuracoes = dadosConfigs
        Return True
    End Function

#End Region

#Region "Envio Dados"

    ''' <summary>
    ''' Connects, asks the SDK to set the device time and disconnects. A connection failure is
    ''' returned unchanged, while an SDK failure or exception yields the same translated failure
    ''' message.
    ''' </summary>
    Public Function EnviarDataHora() As COMKP1510IN.RetornoComunicacao
        Dim retorno As New COMKP1510IN.RetornoComunicacao()

        Try
            retorno = Conectar()

            If Not retorno.Erro Then
                If Not m_comunicacao.SetDeviceTime(m_configuracoes.CodigoEquipamento) Then
                    ' Returning from inside the Try still runs the Finally, so the device is
                    ' re-enabled and disconnected on this path too.
                    Return CriarRetornoErroComunicacao("Falha ao enviar data e hora.")
                End If

                retorno = CriarRetornoSucessoComunicacao()
            End If
        Catch ex As Exception
            GravarErro(ex)
            retorno = CriarRetornoErroComunicacao("Falha ao enviar data e hora.")
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Returns a two-column table with one row per TipoStatus value. If connecting fails, the table
    ''' comes back with its columns but no rows. If a status read throws midway, the rows added so
    ''' far are returned and the error is only logged.
    ''' </summary>
    Public Function ReceberStatusDoEquipamento() As DataTable
        Dim tabela = New DataTable()
        tabela.Columns.Add("Informacao", GetType(String))
        tabela.Columns.Add("Valor", GetType(String))

        Try
            Dim retorno = Conectar()

            If retorno.Erro Then
                Return tabela
            End If

            ' The firmware entry is read as a string; every other enum value is passed to
            ' GetDeviceStatus as the status code. A failed status read throws and ends the loop.
            For Each tipo As TipoStatus In [Enum].GetValues(GetType(TipoStatus))
                Dim linha = tabela.NewRow()

                If tipo = TipoStatus.VersaoFirmware Then
                    Dim versao = String.Empty
                    m_comunicacao.GetFirmwareVersion(m_configuracoes.CodigoEquipamento, versao)

                    linha.Item("Informacao") = "Versão do Firmware"
                    linha.Item("Valor") = versao
                Else
                    linha.Item("Informacao") = RetornaDescricaoValorEnum(tipo)
                    linha.Item("Valor") = ObterStatusEquipamento(tipo)
                End If

                tabela.Rows.Add(linha)
            Next

            Return tabela
        Catch ex As Exception
            GravarErro(ex)
        Finally
            Desconectar()
        End Try

        Return tabela
    End Function

    ''' <summary>
    ''' Reads the first line of emp_sai.txt as a fixed-width record, validates the CEI and sends the
    ''' employer to the device. Any exception, including a line too short for the positions below,
    ''' becomes an error result carrying the exception text, without being written to the error log.
    ''' </summary>
    Public Function EnviarEmpregador() As COMKP1510IN.RetornoComunicacao
        Dim retorno As New COMKP1510IN.RetornoComunicacao()

        Try
            retorno = Conectar()

            If Not retorno.Erro Then
                Dim tipoDocumento As Integer
                Dim nome = String.Empty
                Dim endereco = String.Empty
                Dim documento = String.Empty
                Dim numeroCei = String.Empty

                Dim empregador = String.Empty

                Using reader As New StreamReader(CaminhoAplicacao + "emp_sai.txt", Encoding.UTF8)
                    empregador = reader.ReadLine()
                End Using

                ' A first character of 0 gives document type 1; any other character gives type 2.
                ' An empty line makes Substring throw, and an empty file gives Nothing here, which
                ' also throws; both land in the Catch.
                If empregador.Substring(0, 1) = "0" Then
                    tipoDocumento = 1
                Else
                    tipoDocumento = 2
                End If

                ' Zero-based fixed positions: document at 1 to 14, address at 71 to 170, CEI at
                ' 271 to 282 and name at 286 to 435. The line therefore needs at least 436
                ' characters.
                nome = TirarAcentos(empregador.Substring(286, 150).Trim())
                endereco = TirarAcentos(empregador.Substring(71, 100).Trim())
                documento = empregador.Substring(1, 14).Trim()
                numeroCei = empregador.Substring(271, 12).Trim()

                ' A blank CEI is not validated and is sent as an empty string; only a filled one
                ' must pass ValidarCei.
                If Not String.IsNullOrEmpty(numeroCei) AndAlso Not ValidarCei(numeroCei) Then
                    Throw New Exception("O campo CEI do cadastro da empresa não está preenchido corretamente")
                End If

                ' A False from the SDK is raised as an exception so the Catch builds the error
                ' result from this message.
                If Not m_comunicacao.SetEmployer(m_configuracoes.CodigoEquipamento, nome, tipoDocumento, documento, numeroCei, endereco) Then
                    Throw New Exception("Falha ao enviar empresa")
                End If

                retorno = CriarRetornoSucessoComunicacao()
            End If
        Catch ex As Exception
            retorno = CriarRetornoErroComunicacao(ex.Message)
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Processes fun_sai.txt line by line, creating, changing or deleting users on the device. Each
    ''' line is matched against the device's user list by PIS. Outcomes are reported through
    ''' Mensagem dialogs rather than returned. The PIS of each user sent successfully is appended to
    ''' envio_ok.txt even when the run ends early or fails.
    ''' </summary>
    Public Sub EnviarFuncionarios()
        Dim listaEnviado = New List(Of String)()
        Dim erroSalvar As Boolean
        Dim erroComNumeroIdentificador As Boolean
        Dim erroNumeroIdentificadorMaiorQue12 As Boolean
        Dim mensagemFalhas = New StringBuilder()
        ' This stays at -1 until an identifier clash is found. Failure lines are only collected
        ' while it is not -1, and the collected text is shown whenever there is any.
        Dim quantidadeFuncionarios = -1

        Dim funcionarios As List(Of Funcionario) = Nothing

        Try
            Dim retorno = Conectar()

            If retorno.Erro Then
                Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
                Return
            End If

            Using leitorFuncionariosArquivo As New StreamReader(CaminhoAplicacao + "fun_sai.txt", Encoding.Default)

                While Not leitorFuncionariosArquivo.EndOfStream
                    If Cancelar Then
                        Cancelar = False
                        Exit While
                    End If

                    Dim funcionario = New Funcionario()
                    Dim linhaFuncionario As String = leitorFuncionariosArquivo.ReadLine

                    ' Fixed layout: identifier at 0 to 19, name at 24 to 73, PIS at 74 to 93,
                    ' operation letter at 95 and password at 96 to 101. A line shorter than 102
                    ' characters throws and aborts the whole run through the outer Catch.
                    funcionario.Nome = linhaFuncionario.Substring(24, 50).Trim()
                    ' PadLeft only lengthens, so a PIS of 10 digits becomes 12 with two leading
                    ' zeros, while one longer than 12 characters is kept as it is.
                    funcionario.Pis = linhaFuncionario.Substring(74, 20).Trim().PadLeft(12, "0"c)
                    funcionario.Senha = TirarZerosAEsquerda(linhaFuncionario.Substring(96, 6))
                    funcionario.Privilegio = TipoPrivilegio.CommonUser
                    ' Only leading zeros are removed, so an identifier field of seventeen zeros
                    ' followed by 123 becomes 123.
                    funcionario.NumeroIdentificador = linhaFuncionario.Substring(0, 20).TrimStart("0"c)

                    ' The PIS is already padded here, so a blank one is all zeros.
                    If String.IsNullOrEmpty(TirarZerosAEsquerda(funcionario.Pis)) Then
                        erroSalvar = True
                        Continue While
                    End If

                    Dim operacao = ""

                    ' Any letter other than I, A or E leaves operacao empty, and that line then
                    ' takes the non-delete path below.
                    Select Case linhaFuncionario.Substring(95, 1)
                        Case "I"
                            operacao = "Incluir"
                            Exit Select
                        Case "A"
                            operacao = "Alterar"
                            Exit Select
                        Case "E"
                            operacao = "Excluir"
                            Exit Select
                    End Select

                    ' The device's user list is read once, on the first line that passes the PIS
                    ' check, and reused for every later line. Changes made during this loop are
                    ' not reflected in it. A failure here shows the error and returns, while the
                    ' Finally still writes envio_ok.txt and disconnects.
                    If funcionarios Is Nothing Then
                        retorno = ReceberFuncionariosEquipamento(funcionarios)

                        If retorno.Erro Then
                            Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
                            Return
                        End If
                    End If

                    Dim funcionarioCadastrado = funcionarios.FirstOrDefault(Function(r) r.Pis = funcionario.Pis)

                    ' Starts False, so a delete line with no matching device user counts as not
                    ' sent and its PIS is not recorded.
                    Dim sucesso As Boolean

                    ' Any user already on the device with the same PIS is deleted: here for a
                    ' delete, and for include and change only just before the user is written
                    ' again, so a line that is not sent leaves that user on the device.
                    If funcionarioCadastrado IsNot Nothing AndAlso Not String.IsNullOrEmpty(funcionarioCadastrado.NumeroIdentificador) AndAlso operacao = "Excluir" Then
                        sucesso = m_comunicacao.SSR_DeleteEnrollDataExt_BZ900(m_configuracoes.CodigoEquipamento, funcionarioCadastrado.NumeroIdentificador, 12)
                    End If

                    If operacao <> "Excluir" Then
                        ' A blank or all-zero identifier, or one longer than 12 characters once
                        ' zeros are stripped, sets its flag and skips the line before anything is
                        ' sent.
                        If String.IsNullOrWhiteSpace(TirarZerosAEsquerda(linhaFuncionario.Substring(0, 20))) Then
                            erroComNumeroIdentificador = True
                            Continue While
                        ElseIf TirarZerosAEsquerda(linhaFuncionario.Substring(0, 20)).Length > 12 Then
                            erroNumeroIdentificadorMaiorQue12 = True
                            Continue While
                        Else
                            ' An identifier already used on the device by a different PIS is not
                            ' sent. The first such clash starts the failure count, so a list cut
                            ' short after ten failures stays cut.
                            Dim funcionarioCadastradoComNumeroIdentificador = funcionarios.FirstOrDefault(Function(r) r.NumeroIdentificador = funcionario.NumeroIdentificador AndAlso r.Pis <> funcionario.Pis)

                            If funcionarioCadastradoComNumeroIdentificador IsNot Nothing Then
                                sucesso = False
                                If mensagemFalhas.Length = 0 Then quantidadeFuncionarios += 1
                            Else
                                If funcionarioCadastrado IsNot Nothing AndAlso Not String.IsNullOrEmpty(funcionarioCadastrado.NumeroIdentificador) Then
                                    m_comunicacao.SSR_DeleteEnrollDataExt_BZ900(m_configuracoes.CodigoEquipamento, funcionarioCadastrado.NumeroIdentificador, 12)
                                End If
                                ' The name has its accents removed before it is sent; the stripped
                                ' identifier is passed in two argument positions.
                                sucesso = m_comunicacao.SSR_SetUserInfoEx_BZ900(m_configuracoes.CodigoEquipamento, funcionario.NumeroIdentificador, TirarAcentos(funcionario.Nome), funcionario.Senha, funcionario.Privilegio, funcionario.Pis, "", funcionario.NumeroIdentificador)
                            End If
                        End If
                    End If

                    ' Trace: after the first clash sets the count to 0, each failure appends a
                    ' line and increments it. Lines are added at counts 0 through 10, eleven in
                    ' all. The next failure appends the overflow notice and resets the count to
                    ' -1. After that nothing more is added, because a clash no longer increments
                    ' once the text is non-empty.
                    If sucesso Then
                        listaEnviado.Add(funcionario.Pis)
                    ElseIf quantidadeFuncionarios > QUANTIDADE_DE_DEDOS Then
                        mensagemFalhas.AppendLine()
                        mensagemFalhas.Append("Existem mais funcionários que não puderam ser enviados, porém, só serão exibidos os 10 primeiros.")
                        quantidadeFuncionarios = -1
                    ElseIf quantidadeFuncionarios <> -1 Then
                        mensagemFalhas.AppendLine($"Não foi possível {operacao} o funcionário '{funcionario.Nome}'. Verifique se seus dados estão corretos.")
                        quantidadeFuncionarios += 1
                    End If
                End While
            End Using

            ' Each flag produces its own warning, independent of the final dialog below.
            If erroSalvar Then
                Mensagem("Alguns funcionários não possuem PIS e por isso não foram enviados.", MsgBoxStyle.Exclamation)
            End If

            If erroComNumeroIdentificador Then
                Mensagem("Alguns funcionários não possuem Nº Identificador e por isso não foram enviados.", MsgBoxStyle.Exclamation)
            End If

            If erroNumeroIdentificadorMaiorQue12 Then
                Mensagem("Alguns funcionários possuem Nº Identificador com mais de 12 caracteres e por isso não foram enviados.", MsgBoxStyle.Exclamation)
            End If

            ' The success message appears whenever no failure text was collected, including runs
            ' where lines were skipped for missing PIS or identifier, or the loop was cancelled.
            If mensagemFalhas.Length > 0 Then
                Mensagem(mensagemFalhas.ToString(), MsgBoxStyle.Exclamation)
            Else
                Mensagem("Funcionários enviados com êxito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            GravarErro(ex)
            Mensagem("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        Finally
            ' Opened in append mode, so the file accumulates sent PIS values across runs. It is
            ' written even after an exception or early return, listing only users sent before that
            ' point.
            Using escritorEnviado As New StreamWriter(CaminhoAplicacao + "envio_ok.txt", True, Encoding.Default)
                For Each item In listaEnviado
                    escritorEnviado.WriteLine(item)
                Next
            End Using

            Desconectar()
        End Try
    End Sub

#End Region

#Region "Recebimento"

    ''' <summary>
    ''' Reads punch records from the device, starting after the saved NSR, into registros.txt, which
    ''' is overwritten each run. For NSR 45 and PIS 123, each line is 000000045, then 3, then twelve
    ''' date-time digits, then 000000000123. The last NSR written is saved back to the configuration
    ''' file.
    ''' </summary>
    Public Function ReceberMarcacoes() As COMKP1510IN.RetornoComunicacao
        Dim retorno As New COMKP1510IN.RetornoComunicacao()

        Try
            Cancelar = False

            retorno = Conectar()

            If Not retorno.Erro Then
                ' A non-numeric saved NSR makes CInt throw here, which ends the method with an
                ' error result.
                ConfigurarPosicaoNsr()

                Dim marcacao = New Marcacao()

                Using writer As New StreamWriter(CaminhoAplicacao & "registros.txt", False, Encoding.Default)
                    ' When a positive NSR was saved, the first record read after seeking is
                    ' discarded without being written.
                    If Not String.IsNullOrEmpty(m_configuracoes.UltimoNsr) Then
                        If CInt(m_configuracoes.UltimoNsr) > 0 Then
                            ReceberMarcacao(marcacao)
                            marcacao = New Marcacao()
                        End If
                    End If

                    While ReceberMarcacao(marcacao)
                        ' The check comes after a record has already been read, so that record is
                        ' not written and UltimoNsr stays at the one before it.
                        If Cancelar Then
                            Mensagem("Processo cancelado.", MsgBoxStyle.Exclamation)
                            Exit While
                        End If

                        writer.Write(marcacao.Nsr.PadLeft(9, "0"c))
                        writer.Write("3")
                        writer.Write(marcacao.DataHora)
                        writer.WriteLine(marcacao.Pis.PadLeft(12, "0"c))

                        ' Updated per written record. If an exception interrupts the loop, the
                        ' save below is skipped, but the in-memory configuration keeps the
                        ' advanced value.
                        m_configuracoes.UltimoNsr = marcacao.Nsr

                        marcacao = New Marcacao()
                    End While
                End Using

                ' Runs after a cancel as well. Its Boolean result is ignored, so a failed save
                ' still ends in a success result.
                SalvarArquivoConfiguracao(m_configuracoes)

                retorno = CriarRetornoSucessoComunicacao()
            End If
        Catch ex As Exception
            retorno = CriarRetornoErroComunicacao(ex.Message)
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

#End Region

#Region "Biometria"

#Region "Receber Biometria"

    ''' <summary>
    ''' Replaces the caller's list with the users read from the device, then fills each user's
    ''' Digitais with templates for finger slots 0 to 9. Stops at the first error and returns it,
    ''' which can leave the list only partly filled with templates.
    ''' </summary>
    Public Function ReceberBiometrias(ByRef listaFuncionarios As List(Of Funcionario)) As COMKP1510IN.RetornoComunicacao
        Try
            Dim retorno = Conectar()

            If retorno.Erro Then
                Return retorno
            End If

            ' The list is replaced only if the device accepted the user read request; otherwise
            ' the caller's list is left as it was.
            retorno = ReceberFuncionariosEquipamento(listaFuncionarios)

            If retorno.Erro Then
                Return retorno
            End If

            For Each funcionario In listaFuncionarios
                Dim listaDigitais = New List(Of Digital)()
                retorno = ObterBiometriasFuncionario(funcionario, listaDigitais)

                If retorno.Erro Then
                    Return retorno
                Else
                    funcionario.Digitais = listaDigitais
                End If
            Next
        Catch ex As Exception
            GravarErro(ex)
            Return CriarRetornoErroComunicacao(m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("na comunicação", False, False, "") & ": " & ex.Message)
        Finally
            Desconectar()
        End Try

        Return CriarRetornoSucessoComunicacao()
    End Function

#End Region

#Region "Apagar Biometria"

    ''' <summary>
    ''' Deletes from the device, for each user, the finger numbers listed in Digitais. The
    ''' individual delete results are not checked, so only an exception produces an error.
    ''' </summary>
    Public Function ApagarBiometrias(listaFuncionarios As List(Of Funcionario)) As COMKP1510IN.RetornoComunicacao
        Dim retorno As New COMKP1510IN.RetornoComunicacao()

        Try
            retorno = Conectar()

            If retorno.Erro Then
                Return retorno
            End If

            retorno = ApagarBiometriasEquipamento(listaFuncionarios)
        Catch ex As Exception
            GravarErro(ex)
            retorno = CriarRetornoErroComunicacao(m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("na comunicação", False, False, "") & ": " & ex.Message)
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

#End Region

#Region "Enviar Biometria"

    ''' <summary>
    ''' Sends each user's templates and counts the users for whom any finger failed. For example,
    ''' three such users give the message Falha ao enviar digitais - 3, which is then translated and
    ''' followed by a period.
    ''' </summary>
    Public Function EnviarBiometrias(listaFuncionarios As List(Of Funcionario)) As COMKP1510IN.RetornoComunicacao
        Try
            Dim retorno = Conectar()

            If retorno.Erro Then
                Return retorno
            End If

            Dim quantidadeFuncionarios As Integer = 0

            For Each funcionario In listaFuncionarios
                If Not EnviarBiometriasFuncionario(funcionario) Then
                    quantidadeFuncionarios += 1
                End If
            Next

            If quantidadeFuncionarios > 0 Then
                Return CriarRetornoErroComunicacao("Falha ao enviar digitais" & " - " & quantidadeFuncionarios)
            End If

            Return CriarRetornoSucessoComunicacao()
        Catch ex As Exception
            GravarErro(ex)
            Return CriarRetornoErroComunicacao(m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("na comunicação", False, False, "") & ": " & ex.Message)
        Finally
            Desconectar()
        End Try
    End Function

#End Region

#Region "Salvar Biometria"

    ''' <summary>
    ''' Stores each user's templates in funcionarios_digitais, keyed by the database id found for
    ''' the user's identifier. Users with no matching id are skipped. For each template, the row
    ''' with the same user id and template code is deleted before the new row is inserted, so
    ''' rerunning does not duplicate rows.
    ''' </summary>
    Public Sub SalvaBiometrias(listaFuncionarios As List(Of Funcionario))
        Dim db As IDBConnection = New BancoDeDados().RetornaConexao()
        Dim codigoFuncionario As Integer = 0

        Cancelar = False

        For Each funcionario As Funcionario In listaFuncionarios

            ' Single quotes are doubled before being placed in the SQL text. When several rows
            ' match, only the first id is used.
            Using dTabela = db.RetornaTabela("select id from funcionarios where n_identificador = '" & Replace(funcionario.NumeroIdentificador, "'", "''") & "'", 0)
                If dTabela.Rows.Count > 0 Then
                    codigoFuncionario = CInt(dTabela.Rows(0)("id"))
                Else
                    Continue For
                End If


                For Each digital As Digital In funcionario.Digitais
                    db.Inicia_Delete("funcionarios_digitais")
                    db.Insere_Where("funcionario_id", codigoFuncionario, TiposCampos.tInteiro, "=")
                    db.Insere_Where("template_codigo", digital.TemplateCodigo, TiposCampos.tstring, "=")
                    db.Atualiza()

                    db.Inicia_Insert("funcionarios_digitais")
                    db.Insere_Campo("funcionario_id", codigoFuncionario, TiposCampos.tInteiro)
                    ' The template string is turned into bytes with the system default encoding
                    ' for the image column.
                    db.Insere_Campo("Template", Encoding.Default.GetBytes(digital.Template), TiposCampos.tImage)
                    db.Insere_Campo("dedo", digital.Dedo, TiposCampos.tInteiro)
                    db.Insere_Campo("template_codigo", digital.TemplateCodigo, TiposCampos.tstring)
                    db.Insere_Campo("tipo_biometria", TIPO_BIOMETRIA_COMKP1510IN, TiposCampos.tInteiro)
                    db.Atualiza()
                Next
            End Using

            If Cancelar Then
                Exit For
            End If

            ' Lets the UI process events between users, which is how Cancelar can be set while
            ' this loop runs. A cancel takes effect only after the current user's templates are
            ' all written.
            Application.DoEvents()
        Next

        Cancelar = False

    End Sub

#End Region

#Region "Apagar Biometria"

    ''' <summary>
    ''' Only the database rows of this clock's type matching each finger number in Digitais are
    ''' deleted; the device is not touched.
    ''' </summary>
    Public Sub ApagaBiometrias(listaFuncionarios As List(Of Funcionario))
        Dim db As IDBConnection = New BancoDeDados().RetornaConexao()
        Dim codigoFuncionario As Integer = 0

        Cancelar = False

        For Each funcionario As Funcionario In listaFuncionarios
            ' Same id lookup as SalvaBiometrias: quotes are doubled, the first matching row wins,
            ' and users without a match are skipped.
            Using dTabela = db.RetornaTabela("select id from funcionarios where n_identificador = '" & Replace(funcionario.NumeroIdentificador, "'", "''") & "'", 0)
                If dTabela.Rows.Count > 0 Then
                    codigoFuncionario = CInt(dTabela.Rows(0)("id"))
                Else
                    Continue For
                End If

                For Each digital As Digital In funcionario.Digitais
                    db.Inicia_Delete("funcionarios_digitais")
                    db.Insere_Where("funcionario_id", codigoFuncionario, TiposCampos.tInteiro, "=")
                    db.Insere_Where("dedo", digital.Dedo, TiposCampos.tInteiro, "=")
                    db.Insere_Where("tipo_biometria", TIPO_BIOMETRIA_COMKP1510IN, TiposCampos.tInteiro, "=")
                    db.Atualiza()
                Next
            End Using

            If Cancelar Then
                Exit For
            End If

            Application.DoEvents()
        Next

        Cancelar = False
    End Sub

#End Region

#End Region

#Region "Comunicação"

    ''' <summary>
    ''' Returns an error without touching the device when no configuration can be loaded. The keys
    ''' are given to the SDK object before Connect_Net opens the link, and the CPF and disable steps
    ''' follow it. Any step that fails throws; the Catch logs it, disconnects and returns a generic
    ''' failure.
    ''' </summary>
    Private Function Conectar() As COMKP1510IN.RetornoComunicacao
        Try
            If m_configuracoes Is Nothing Then
                If Not LerArquivoConfiguracao(m_configuracoes) Then
                    Return CriarRetornoErroComunicacao("Arquivo de configurações não encontrado")
                End If
            End If

            ConfigurarChaveComunicacao()
            ConfigurarChaveAes()
            ConectarTcp()
            ConfigurarCpf()
            HabilitarDispositivo(False)

            ' This is set only after every step has succeeded, so Desconectar does nothing after a
            ' partial connection; the Catch drops that one.
            m_conectado = True
        Catch ex As Exception
            GravarErro(ex)
            m_comunicacao.Disconnect()
            Return CriarRetornoErroComunicacao("Falha ao conectar com o equipamento")
        End Try

        Return CriarRetornoSucessoComunicacao()
    End Function

    ''' <summary>
    ''' Does nothing unless a full connection was made. It re-enables the device before closing the
    ''' link.
    ''' </summary>
    Private Sub Desconectar()
        If m_conectado Then
            HabilitarDispositivo(True)
            m_comunicacao.Disconnect()

            m_conectado = False
        End If
    End Sub

#End Region

#Region "Metodos Particulares"

    ''' <summary>
    ''' Translates the message and appends a period, so every error built here ends with one.
    ''' </summary>
    Private Function CriarRetornoErroComunicacao(mensagem As String) As COMKP1510IN.RetornoComunicacao
        Return New COMKP1510IN.RetornoComunicacao() With {
            .Erro = True,
            .MensagemErro = m_traducao.TraduzPalavra(mensagem, False, False, "") & "."
        }
    End Function

    Private Function CriarRetornoSucessoComunicacao() As COMKP1510IN.RetornoComunicacao
        Return New COMKP1510IN.RetornoComunicacao() With {
            .Erro = False,
            .MensagemErro = String.Empty
        }
    End Function

    ''' <summary>
    ''' RequisitarFuncionarios asks the device to load its user list; ObterFuncionarios is then
    ''' called until it returns False, each call filling one user. The ByRef list is replaced only
    ''' after the request succeeds.
    ''' </summary>
    Private Function ReceberFuncionariosEquipamento(ByRef listaFuncionarios As List(Of Funcionario)) As COMKP1510IN.RetornoComunicacao
        Dim retorno = New COMKP1510IN.RetornoComunicacao()

        Dim funcionario As New Funcionario()

        Try
            retorno = RequisitarFuncionarios()

            If retorno.Erro Then
                Return retorno
            End If

            listaFuncionarios = New List(Of Funcionario)()

            While ObterFuncionarios(funcionario)
                listaFuncionarios.Add(funcionario)
                ' A new object is needed each time because the previous one is now held by the
                ' list.
                funcionario = New Funcionario()
            End While
        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.MensagemErro = m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("na comunicação", False, False, "") & ": " & ex.Message
            Return retorno
        End Try

        Return CriarRetornoSucessoComunicacao()
    End Function

    ''' <summary>
    ''' Results of the individual template deletes are ignored; only an exception turns into an
    ''' error result.
    ''' </summary>
    Private Function ApagarBiometriasEquipamento(listaFuncionarios As List(Of Funcionario)) As COMKP1510IN.RetornoComunicacao
        Dim retorno = New COMKP1510IN.RetornoComunicacao()

        Try
            For Each funcionario In listaFuncionarios
                For Each digital In funcionario.Digitais
                    m_comunicacao.SSR_DelUserTmpExt(m_configuracoes.CodigoEquipamento, funcionario.NumeroIdentificador, digital.Dedo)
                Next
            Next
        Catch ex As Exception
            GravarErro(ex)
            Return CriarRetornoErroComunicacao(m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("nas digitais", False, False, "") & ": " & ex.Message)
        End Try

        Return CriarRetornoSucessoComunicacao()
    End Function

    ''' <summary>
    ''' Conectar passes False and Desconectar passes True; the value goes to EnableDevice as it is.
    ''' A refused call is logged and raised as an exception.
    ''' </summary>
    Private Sub HabilitarDispositivo(dormir As Boolean)
        If m_comunicacao.EnableDevice(m_configuracoes.CodigoEquipamento, dormir) Then
            LogDebugSucesso("EnableDevice", $"código:{m_configuracoes.CodigoEquipamento}; dormir:{dormir}")
            Return
        End If

        LogDebugFalha("EnableDevice", m_comunicacao)
        Throw New Exception("Falha ao iniciar comunicação com o equipamento")
    End Sub

    Private Sub ConectarTcp()
        If m_comunicacao.Connect_Net(m_configuracoes.EnderecoIp, m_configuracoes.Porta) Then
            LogDebugSucesso("Connect_Net", $"ip:{m_configuracoes.EnderecoIp}; porta:{m_configuracoes.Porta}")
            Return
        End If

        LogDebugFalha("Connect_Net", m_comunicacao)
        Throw New Exception("Falha ao conectar com o equipamento.")
    End Sub

    Private Sub ConfigurarChaveComunicacao()
        ' The stored key is parsed with CInt, so a non-numeric key throws from the conversion
        ' rather than reaching the SDK.
        If m_comunicacao.SetCommPassword(CInt(m_configuracoes.ChaveDeComunicacao)) Then
            LogDebugSucesso("SetCommPassword", "chave de comunicação:***")
            Return
        End If

        LogDebugFalha("SetCommPassword", m_comunicacao)
        Throw New Exception("Falha ao configurar a chave de comunicação.")
    End Sub

    Private Sub ConfigurarChaveAes()
        If m_comunicacao.SetAesPassword(CHAVE_AES_PADRAO) Then
            LogDebugSucesso("SetAesPassword", "chave aes:***")
            Return
        End If

        LogDebugFalha("SetAesPassword", m_comunicacao)
        Throw New Exception("Falha ao configurar a chave AES.")
    End Sub

    Private Sub ConfigurarCpf()
        If m_comunicacao.SetOprateCPF(m_configuracoes.CodigoEquipamento, m_configuracoes.CpfResponsavel) Then
            LogDebugSucesso("SetOprateCPF", $"cpf:{m_configuracoes.CpfResponsavel}")
            Return
        End If

        LogDebugFalha("SetOprateCPF", m_comunicacao)
        Throw New Exception("Falha ao configurar o CPF.")
    End Sub

    ''' <summary>
    ''' The enum value is passed straight through as the status code. A failure throws, ending the
    ''' caller's loop over status types.
    ''' </summary>
    Private Function ObterStatusEquipamento(tipo As TipoStatus) As Integer
        Dim valor = 0

        If m_comunicacao.GetDeviceStatus(m_configuracoes.CodigoEquipamento, tipo, valor) Then
            LogDebugSucesso("GetDeviceStatus", $"tipo de status:{tipo}; valor:{valor}")
            Return valor
        End If

        LogDebugFalha("GetDeviceStatus", m_comunicacao)
        Throw New Exception("Falha ao obter status")
    End Function

    ''' <summary>
    ''' When ReadAllUserID returns False but the last error code is 0, the result is treated as
    ''' success, the same as a True return. Any other code is a failure.
    ''' </summary>
    Private Function RequisitarFuncionarios() As COMKP1510IN.RetornoComunicacao
        Dim retorno = New COMKP1510IN.RetornoComunicacao()
        Dim errorCode As Integer

        Try
            If Not m_comunicacao.ReadAllUserID(m_configuracoes.CodigoEquipamento) Then
                m_comunicacao.GetLastError(errorCode)

                If errorCode = 0 Then
                    LogDebugSucesso("ReadAllUserID", "(sem parâmetros)")
                    Return CriarRetornoSucessoComunicacao()
                Else
                    LogDebugFalha("ReadAllUserID", m_comunicacao)
                    Return CriarRetornoErroComunicacao("Falha ao ler funcionários")
                End If
            End If
        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.MensagemErro = m_traducao.TraduzPalavra("Falha ao ler funcionários", False, False, "") & ": " & ex.Message
            Return retorno
        End Try

        LogDebugSucesso("ReadAllUserID", "(sem parâmetros)")
        Return CriarRetornoSucessoComunicacao()
    End Function

    ''' <summary>
    ''' The user's fields are filled through the call's output parameters. Returns False when the
    ''' call fails, which ends the caller's reading loop. Exceptions are logged and rethrown to
    ''' ReceberFuncionariosEquipamento.
    ''' </summary>
    Private Function ObterFuncionarios(funcionario As Funcionario) As Boolean
        Try
            Dim cpf As String = String.Empty
            Dim numeroCartao As String = String.Empty

            If m_comunicacao.SSR_GetAllUserInfoEx_BZ900(m_configuracoes.CodigoEquipamento, funcionario.NumeroIdentificador, funcionario.Nome, funcionario.Senha, CInt(funcionario.Privilegio), funcionario.Pis, cpf, numeroCartao) Then
                LogDebugSucesso("SSR_GetAllUserInfoEx_BZ900", $"número identificador:{funcionario.NumeroIdentificador}; nome:{funcionario.Nome}; senha:***; privilégio:{funcionario.Privilegio}; pis:{funcionario.Pis}; cpf:{cpf}; cartão:{numeroCartao}")
                Return True
            End If

            LogDebugFalha("SSR_GetAllUserInfoEx_BZ900", m_comunicacao)
            Return False
        Catch ex As Exception
            GravarErro(ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the NSR and PIS of the record and builds DataHora as day, month, four-digit year, hour
    ''' and minute, zero-padded, with seconds dropped. Any exception returns False, which
    ''' ReceberMarcacoes treats the same as running out of records.
    ''' </summary>
    Private Function ReceberMarcacao(m As Marcacao) As Boolean
        Try
            Dim ano As Integer
            Dim mes As Integer
            Dim dia As Integer
            Dim hora As Integer
            Dim minuto As Integer
            Dim segundo As Integer

            Dim sucesso = m_comunicacao.GetAttLogs_BZ900(m_configuracoes.CodigoEquipamento, m.Nsr, m.Pis, ano, mes, dia, hora, minuto, segundo)
            ' The month from the call is incremented by one before formatting, so a value of 2 is
            ' written as 03.
            mes += 1

            If sucesso Then
                LogDebugSucesso("GetAttLogs_BZ900", $"nsr:{m.Nsr}; pis:{m.Pis}; ano:{ano}; mes:{mes}; dia:{dia}; hora:{hora}; minuto:{minuto}; segundo:{segundo}")
            Else
                LogDebugFalha("GetAttLogs_BZ900", m_comunicacao)
            End If

            ' Built even when the read failed; callers only use it after a True return.
            Dim dataHora = $"{dia.ToString("00")}{mes.ToString("00")}{ano.ToString("0000")}{hora.ToString("00")}{minuto.ToString("00")}"

            m.DataHora = dataHora

            Return sucesso
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' No seek is requested when no positive NSR was saved. A non-numeric saved value throws from
    ''' CInt.
    ''' </summary>
    Private Sub ConfigurarPosicaoNsr()
        If String.IsNullOrEmpty(m_configuracoes.UltimoNsr) OrElse CInt(m_configuracoes.UltimoNsr) <= 0 Then
            Return
        End If

        If Not m_comunicacao.SetSeekPosition(m_configuracoes.CodigoEquipamento, CInt(m_configuracoes.UltimoNsr)) Then
            LogDebugFalha("SetSeekPosition", m_comunicacao)
            Throw New Exception("Falha ao configurar filtro nsr")
        End If

        LogDebugSucesso("SetSeekPosition", $"nsr: {m_configuracoes.UltimoNsr}")
    End Sub

#Region "Métodos de Biometria"

    ''' <summary>
    ''' Tries every finger slot from 0 up to QUANTIDADE_DE_DEDOS minus 1, adding a Digital for each
    ''' slot the device returns. A False return for a slot is only logged and skipped; only an
    ''' exception makes the result an error.
    ''' </summary>
    Private Function ObterBiometriasFuncionario(funcionario As Funcionario, digitais As List(Of Digital)) As COMKP1510IN.RetornoComunicacao
        Dim retorno = New COMKP1510IN.RetornoComunicacao()

        Try
            Dim dedo As Integer = 0

            While dedo < QUANTIDADE_DE_DEDOS

                Dim digital = New Digital() With
                    {.Dedo = dedo}

                If m_comunicacao.GetUserTmpExStr_BZ900(m_configuracoes.CodigoEquipamento, funcionario.NumeroIdentificador, digital.Dedo, digital.Flag, digital.Template, digital.TamanhoTemplate) Then
                    digitais.Add(digital)
                    LogDebugSucesso("GetUserTmpExStr_BZ900", $"número identificador:{funcionario.NumeroIdentificador}; dedo:{digital.Dedo}; flag:{digital.Flag}; template:{digital.Template}; tamanho template:{digital.TamanhoTemplate}")
                Else
                    LogDebugFalha("GetUserTmpExStr_BZ900", m_comunicacao)
                End If

                dedo += 1
            End While
        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.MensagemErro = m_traducao.TraduzPalavra("Houve um erro inesperado", False, False, "") & " " & m_traducao.TraduzPalavra("nas digitais", False, False, "") & ": " & ex.Message
            Return retorno
        End Try

        Return CriarRetornoSucessoComunicacao()
    End Function

    ''' <summary>
    ''' Stops at the first finger the device rejects and returns False. Fingers sent before it stay
    ''' on the device. A user with no templates returns True.
    ''' </summary>
    Private Function EnviarBiometriasFuncionario(funcionario As Funcionario) As Boolean
        For Each digital In funcionario.Digitais
            If Not m_comunicacao.SetUserTmpExStr_BZ900(m_configuracoes.CodigoEquipamento, funcionario.NumeroIdentificador, digital.Dedo, digital.Flag, digital.Template) Then
                LogDebugFalha("SetUserTmpExStr_BZ900", m_comunicacao)
                Return False
            End If

            LogDebugSucesso("SetUserTmpExStr_BZ900", $"número identificador:{funcionario.NumeroIdentificador}; dedo:{digital.Dedo}; flag:{digital.Flag}; template:{digital.Template}")
        Next

        Return True
    End Function

#End Region

#End Region

End Class
