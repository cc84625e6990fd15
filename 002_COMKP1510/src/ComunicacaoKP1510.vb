' Wraps a native device library whose exported functions all take the stored address, access key
' and port, and turns their integer return codes into ResultadoComunicacao through
' RetornoDLLParaRetornoEnum. The constructor must run first, since it resolves the address and
' normalises the key that every later call reuses. Listing and export calls have the library write
' text files into the application directory. The class deletes older matching files first, then
' picks the new file by a serial-number pattern and parses it. Bulk fingerprint methods check that
' the device answers, raise AtualizarStatusComunicacao for progress, and stop early when
' CancelarComunicacao sets _cancel.
Imports System.Net
Imports System.IO
Imports System.Text

Public Class ComunicacaoKP1510

    ''' <summary>
    ''' Connection parameters passed unchanged to every native call; _chave holds the key after the
    ''' constructor's integer round-trip, not the caller's original text.
    ''' </summary>
    Private _ip, _chave, _porta As String

    ''' <summary>
    ''' Cancellation flag shared by ApagarBiometria and EnviarDigitais: each resets it to False on
    ''' entry, CancelarComunicacao sets it, and the loops read it only after a successful device
    ''' call.
    ''' </summary>
    Private _cancel As Boolean = False

#Region "Enumeradores/Estruturas"

    ''' <summary>
    ''' Public result codes; their numbering differs from the native codes below, except
    ''' ProcessoCancelado and PessoaNaoEncontrado, which share the values 8 and 9 with their native
    ''' constants.
    ''' </summary>
    Public Enum ResultadoComunicacao
        OK = 0
        FalhaComunicacao = 1
        FalhaExecutarComando = 2
        ParametrosInvalidos = 3
        FalhaDesconectar = 4
        FalhaAoCriarArquivo = 5
        CaminhoArquivoInválido = 6
        ErroDesconhecido = 7
        ProcessoCancelado = 8
        PessoaNaoEncontrado = 9
    End Enum

    Public Enum TipoAcaoCadastroFuncionario
        Incluir
        Alterar
        Excluir
    End Enum

    ''' <summary>
    ''' Filled by RetornaConfigs; ArquivoTexto is not written by any method of this class.
    ''' </summary>
    Public Structure stuCONFIGS
        Dim NumeroSerie As String
        Dim Mac As String
        Dim VersaoFirmware As String
        Dim EnderecoIP As String
        Dim Gateway As String
        Dim ArquivoTexto As Boolean
    End Structure

#End Region

#Region "Constantes Retorno"

    ''' <summary>
    ''' Native return codes: 1 is success and negatives are failures; RetornoDLLParaRetornoEnum
    ''' translates them.
    ''' </summary>
    Private Const RET_COMU_OK = 1
    Private Const RET_COMU_FALHA_COMUNICACAO = -1
    Private Const RET_COMU_FALHA_EXECUTAR_COMANDO = -2
    Private Const RET_COMU_FALHA_CRIAR_ARQUIVO = -3
    Private Const RET_COMU_CAMINHO_ARQUIVO_INVALIDO = -4
    Private Const RET_COMU_PARAMETROS_INVALIDOS = -5
    Private Const RET_COMU_FALHA_DESCONECTAR = -6
    Private Const RET_COMU_ERRO_DESCONHECIDO = -10

    Private Const RET_COMU_PROCESSO_CANCELADO = 8
    Private Const RET_COMU_PESSOA_NAO_ENCONTRADA = 9

#End Region

#Region "DLL's"

    ''' <summary>
    ''' Declare statements without a charset modifier marshal String arguments as ANSI; every
    ''' function takes the current address, access key and port as its first three arguments.
    ''' </summary>
    Private Declare Function KP1510_ConfigurarEnderecoIP Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NovoEnderecoIP As String) As Integer
    Private Declare Function KP1510_ConfigurarGateWay Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal GateWay As String) As Integer
    Private Declare Function KP1510_ConfigurarMascaraRede Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal Mascara As String) As Integer
    Private Declare Function KP1510_ConfigurarDataHoraEquipamento Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal DataHora As String) As Integer
    Private Declare Function KP1510_ConfigurarComunicacaoComSenha Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NovaChaveAcesso As String) As Integer
    Private Declare Function KP1510_ConfigurarEmpregador Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal RazaoSocial As String, ByVal Identificador As String, ByVal NumeroIdentificador As String, ByVal NumeroCEI As String, ByVal Endereco As String) As Integer
    Private Declare Function KP1510_RevogarPrivilegiosAdministrativos Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String) As Integer

    ''' <summary>
    ''' These functions write their answer into an unmanaged buffer supplied by the caller; no
    ''' buffer size is passed, so the caller's allocation must be large enough.
    ''' </summary>
    Private Declare Function KP1510_RecuperarDadosFabricante Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal Fabricante As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarModeloEquipamento Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal Modelo As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroSerie Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroSerie As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarMacAddress Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal MacAddress As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarVersaoFirmware Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal VersaoFirmware As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarEnderecoIP Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal EnderecoIP As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarGateWay Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal GateWay As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarDataHoraEquipamento Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal DataHora As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarStatusEquipamento Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal Status As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroEmpregadosCadastrados Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal QuantidadeEmpregados As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroAdministradoresCadastrados Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal QuantidadeAdministradores As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroDigitaisCadastradas Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal QuantidadeTemplates As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroMaxDigitais Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroMaxDigitais As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroMaxRegistrosMRP Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroMaxRegistrosMRP As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroMaxUsuarios Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroMaxUsuarios As IntPtr) As Integer
    Private Declare Function KP1510_RecuperarNumeroSenhasCadastradas Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroSenhasCadastradas As IntPtr) As Integer

    Private Declare Function KP1510_CadastrarEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NomeEmpregado As String, ByVal SenhaEmpregado As String, ByVal NumeroCartao As String, ByVal NumeroPIS As String, ByVal NumeroCPF As String, ByVal TipoUsuario As String) As Integer
    Private Declare Function KP1510_AlterarDadosEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NomeEmpregado As String, ByVal SenhaEmpregado As String, ByVal NumeroCartao As String, ByVal NumeroPIS As String, ByVal NumeroCPF As String, ByVal TipoUsuario As String) As Integer
    Private Declare Function KP1510_ExcluirEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroPIS As String) As Integer
    Private Declare Function KP1510_ListarEmpregadosCadastrados Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal CaminhoArquivosEmpregados As String) As Integer

    Private Declare Function KP1510_CadastrarDigitaisEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroPIS As String, ByVal NumeroDedo As Integer, ByVal HashTemplate As String) As Integer
    Private Declare Function KP1510_ExcluirDigitaisEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroPIS As String) As Integer
    Private Declare Function KP1510_ListarDigitaisEmpregado Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal NumeroPIS As String, ByVal CaminhoParaArquivo As String) As Integer
    Private Declare Function KP1510_ListarTodasDigitaisCadastradas Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, ByVal CaminhoParaArquivo As String) As Integer

    ''' <summary>
    ''' The export functions receive the first NSR to export and a directory, and write their output
    ''' as files there rather than returning data.
    ''' </summary>
    Private Declare Function KP1510_ExportaAFDRegistro2 Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, NSR As Integer, ByVal CaminhoParaArquivo As String) As Integer
    Private Declare Function KP1510_ExportaAFDRegistro3 Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, NSR As Integer, ByVal CaminhoParaArquivo As String) As Integer
    Private Declare Function KP1510_ExportaAFDRegistro4 Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, NSR As Integer, ByVal CaminhoParaArquivo As String) As Integer
    Private Declare Function KP1510_ExportaAFDRegistro5 Lib "Keypass1510.dll" (ByVal EnderecoIPAtual As String, ByVal ChaveAcesso As String, ByVal Porta As String, NSR As Integer, ByVal CaminhoParaArquivo As String) As Integer

#End Region

#Region "Evento Status"

    ''' <summary>
    ''' Raised once per processed item inside the bulk fingerprint loops, with text such as
    ''' "Enviando biometrias 3/10".
    ''' </summary>
    Event AtualizarStatusComunicacao(ByVal status As String)

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' The key is parsed as an integer and stored as its decimal text, so "0123" becomes "123" and
    ''' non-numeric text becomes "0". A host name that is not a literal IP address is resolved by
    ''' DNS, and the first returned address is kept; lookup exceptions propagate to the caller.
    ''' </summary>
    Public Sub New(ByVal IP As String, ByVal ChaveComunicacao As String, ByVal PortaTCP As String)
        Dim chave As Integer = 0
        Integer.TryParse(ChaveComunicacao, chave)
        _ip = IP

        If (IPAddress.TryParse(_ip, Nothing) = False) Then
            _ip = Dns.GetHostEntry(_ip).AddressList(0).ToString
        End If
        _chave = chave.ToString
        _porta = PortaTCP
    End Sub

    ''' <summary>
    ''' One 256-byte unmanaged buffer is reused for five sequential reads. Each answer is copied out
    ''' as an ANSI string before the next call overwrites it. On the first non-OK result the
    ''' remaining reads are skipped, so Configs keeps only the fields read before the failure, and
    ''' that result is returned.
    ''' </summary>
    Public Function RetornaConfigs(ByRef Configs As stuCONFIGS) As ResultadoComunicacao

        Dim buffer As IntPtr
        Dim ret As Integer
        Dim res As ResultadoComunicacao

        Try

            ' The native calls receive no length, so each answer must fit, with its terminator, in
            ' these 256 bytes.
            buffer = Runtime.InteropServices.Marshal.AllocHGlobal(256)

            ret = KP1510_RecuperarNumeroSerie(_ip, _chave, _porta, buffer)
            res = RetornoDLLParaRetornoEnum(ret)
            If res <> ResultadoComunicacao.OK Then
                ' Exit Try jumps past the later reads to the FreeHGlobal after the Try block, so
                ' the buffer is still released.
                Exit Try
            End If
            Configs.NumeroSerie = Runtime.InteropServices.Marshal.PtrToStringAnsi(buffer)

            ret = KP1510_RecuperarMacAddress(_ip, _chave, _porta, buffer)
            res = RetornoDLLParaRetornoEnum(ret)
            If res <> ResultadoComunicacao.OK Then
                Exit Try
            End If
            Configs.Mac = Runtime.InteropServices.Marshal.PtrToStringAnsi(buffer)

            ret = KP1510_RecuperarVersaoFirmware(_ip, _chave, _porta, buffer)
            res = RetornoDLLParaRetornoEnum(ret)
            If res <> ResultadoComunicacao.OK Then
                Exit Try
            End If
            Configs.VersaoFirmware = Runtime.InteropServices.Marshal.PtrToStringAnsi(buffer)

            ret = KP1510_RecuperarEnderecoIP(_ip, _chave, _porta, buffer)
            res = RetornoDLLParaRetornoEnum(ret)
            If res <> ResultadoComunicacao.OK Then
                Exit Try
            End If
            Configs.EnderecoIP = Runtime.InteropServices.Marshal.PtrToStringAnsi(buffer)

            ret = KP1510_RecuperarGateWay(_ip, _chave, _porta, buffer)
            res = RetornoDLLParaRetornoEnum(ret)
            If res <> ResultadoComunicacao.OK Then
                Exit Try
            End If
            Configs.Gateway = Runtime.InteropServices.Marshal.PtrToStringAnsi(buffer)

        Catch ex As Exception
            ' The buffer is released on the exception path as well, before reporting
            ' ErroDesconhecido.
            Runtime.InteropServices.Marshal.FreeHGlobal(buffer)
            Return ResultadoComunicacao.ErroDesconhecido
        End Try

        Runtime.InteropServices.Marshal.FreeHGlobal(buffer)
        Return res
    End Function

    ''' <summary>
    ''' Sends the date/time configuration command with an empty DataHora argument; the native result
    ''' is mapped, and an exception from the call becomes ErroDesconhecido.
    ''' </summary>
    Public Function EnviarDataHora() As ResultadoComunicacao
        Dim ret As Integer
        Try
            ret = KP1510_ConfigurarDataHoraEquipamento(_ip, _chave, _porta, "")
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return RetornoDLLParaRetornoEnum(ret)
    End Function

    ''' <summary>
    ''' Dispatches on Acao. Include and alter send an empty CPF and TipoUsuario "0", while exclude
    ''' sends only the PIS. If Acao is none of the three values, ret stays 0, which
    ''' RetornoDLLParaRetornoEnum maps to OK.
    ''' </summary>
    Public Function EnviarFuncionario(ByVal Nome As String, ByVal Senha As String, ByVal NumeroCartao As String _
                                      , ByVal NumeroPIS As String, ByVal Acao As TipoAcaoCadastroFuncionario) As ResultadoComunicacao
        Dim ret As Integer = 0
        Try
            Select Case Acao
                Case TipoAcaoCadastroFuncionario.Incluir
                    ret = KP1510_CadastrarEmpregado(_ip, _chave, _porta, Nome, Senha, NumeroCartao, NumeroPIS, "", "0")

                Case TipoAcaoCadastroFuncionario.Alterar
                    ret = KP1510_AlterarDadosEmpregado(_ip, _chave, _porta, Nome, Senha, NumeroCartao, NumeroPIS, "", "0")
                Case TipoAcaoCadastroFuncionario.Excluir
                    ret = KP1510_ExcluirEmpregado(_ip, _chave, _porta, NumeroPIS)
            End Select
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return RetornoDLLParaRetornoEnum(ret)
    End Function

    ''' <summary>
    ''' The identifier type is sent as "1" when CNPJouCPF holds a CPF and "0" otherwise; the number
    ''' itself goes unchanged as NumeroIdentificador.
    ''' </summary>
    Public Function EnviarEmpresa(ByVal RazaoSocial As String, ByVal EhCPF As Boolean, ByVal CNPJouCPF As String _
                                  , ByVal CEI As String, ByVal Endereco As String) As ResultadoComunicacao
        Try
            Dim Identificador As String
            If EhCPF Then
                Identificador = "1"
            Else
                Identificador = "0"
            End If
            Dim ret As Integer = KP1510_ConfigurarEmpregador(_ip, _chave, _porta, RazaoSocial, Identificador, CNPJouCPF, CEI, Endereco)
            Return RetornoDLLParaRetornoEnum(ret)
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
    End Function

    ''' <summary>
    ''' Exports type-3 records from NSRInicial into files, then appends each record line to the
    ''' caller's StringBuilder, which must already exist. UltimoNSRLido ends as the first field of
    ''' the last line read. If no file is found after a successful export, nothing is appended and
    ''' the mapped result (OK) is returned.
    ''' </summary>
    Public Function ReceberRegistros(ByVal NSRInicial As Integer, ByRef StringAFD As StringBuilder, ByRef UltimoNSRLido As Integer) As ResultadoComunicacao
        Dim ret As Integer
        Try
            ' The working directory is AppPath with its last character removed; the same
            ' derivation appears in ListarBiometrias and VerificaPessoaCadastradaEquipamento.
            Dim dir As String = AppPath.Substring(0, AppPath.Length - 1)
            Dim arquivos As String()
            ' Older REG3 files for this serial number are deleted first, so that the search after
            ' the export can only find the file just written.
            arquivos = System.IO.Directory.GetFiles(dir, String.Format("REG3_{0}*.txt", RetornaValorConfig("NumeroSerie")))
            For Each arq As String In arquivos
                File.Delete(arq)
            Next
            ret = KP1510_ExportaAFDRegistro3(_ip, _chave, _porta, NSRInicial, dir)

            If ret = RET_COMU_OK Then
                Dim arquivoRegistro3 As String = String.Empty
                ' If several files match, only the first one GetFiles returns is read.
                arquivos = System.IO.Directory.GetFiles(dir, String.Format("REG3_{0}*.txt", RetornaValorConfig("NumeroSerie")))
                If arquivos.Length > 0 Then
                    arquivoRegistro3 = arquivos(0)
                End If
                If Not String.IsNullOrEmpty(arquivoRegistro3) Then
                    Using leitura As New StreamReader(arquivoRegistro3, System.Text.Encoding.Default)
                        While Not leitura.EndOfStream
                            Dim linhaRegistro As String() = leitura.ReadLine.Split("|"c)
                            ' The last pipe-separated field is the PIS, trimmed and left-padded
                            ' with zeros to 12 characters. For example, "000000123|AAA|BBB|
                            ' 12345678901" becomes "000000123AAABBB012345678901", and
                            ' UltimoNSRLido becomes 123.
                            Dim pis As String = linhaRegistro(linhaRegistro.Length - 1).Trim.PadLeft(12, "0"c)
                            ' Dropping the last field keeps the PIS from being joined twice; the
                            ' other fields are concatenated with no separator.
                            Array.Resize(linhaRegistro, linhaRegistro.Length - 1)
                            StringAFD.AppendLine(String.Format("{0}{1}", String.Join("", linhaRegistro), pis))
                            ' Overwritten on every line. A first field that CInt cannot convert
                            ' throws, which returns ErroDesconhecido with the lines appended so
                            ' far left in StringAFD.
                            UltimoNSRLido = CInt(linhaRegistro(0))
                        End While
                    End Using
                End If
            End If
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return RetornoDLLParaRetornoEnum(ret)
    End Function

    ''' <summary>
    ''' tabelaDigitais is replaced with a new empty table before any device work, so after a failure
    ''' the caller gets an empty or partly filled table rather than its old contents.
    ''' </summary>
    Public Function ListarBiometrias(ByRef tabelaDigitais As DataTable) As ResultadoComunicacao
        Dim ret As Integer
        Try
            tabelaDigitais = RetornarTabelaDigitaisVazia()
            Dim dir As String = AppPath.Substring(0, AppPath.Length - 1)
            Dim arquivos As String()
            ' Older fingerprint files for this serial number are deleted so that the search after
            ' the listing finds only the new output.
            arquivos = System.IO.Directory.GetFiles(dir, String.Format("Digitais_{0}*.txt", RetornaValorConfig("NumeroSerie")))
            For Each arq As String In arquivos
                File.Delete(arq)
            Next
            ret = KP1510_ListarTodasDigitaisCadastradas(_ip, _chave, _porta, dir)
            If ret = RET_COMU_OK Then
                Dim arquivoDigitais As String = String.Empty
                arquivos = System.IO.Directory.GetFiles(dir, String.Format("Digitais_{0}*.txt", RetornaValorConfig("NumeroSerie")))
                If arquivos.Length > 0 Then
                    arquivoDigitais = arquivos(0)
                End If
                If Not String.IsNullOrEmpty(arquivoDigitais) Then
                    Using leitura As New StreamReader(arquivoDigitais, System.Text.Encoding.Default)
                        Do While Not leitura.EndOfStream
                            'n_pis:dedo:template
                            Dim linha As String = leitura.ReadLine
                            ' Fields are read by fixed position: characters 0-10 are the PIS,
                            ' index 13 is the finger digit and index 15 onward is the template. A
                            ' line shorter than 16 characters throws and ends the method with
                            ' ErroDesconhecido.
                            Dim strNumPis As String = linha.Substring(0, 11)
                            Dim strDedo As String = linha.Substring(13, 1)
                            ' The template code uses the numeric finger, for example
                            ' "KP-12345678901-3", before the finger is converted to a letter on
                            ' the next line.
                            Dim strCodigoTemplate As String = "KP-" & strNumPis & "-" & strDedo
                            ' Finger digit 0 becomes "A" and 3 becomes "D", so the dedo column
                            ' holds a letter while template_codigo keeps the digit.
                            strDedo = Chr(CInt(strDedo) + 65)
                            Dim strTemplate As String = linha.Substring(15)
                            ' Values are added positionally in the column order defined by
                            ' RetornarTabelaDigitaisVazia.
                            tabelaDigitais.Rows.Add(strNumPis, strDedo, strTemplate, strCodigoTemplate)
                        Loop
                        leitura.Close()
                    End Using
                End If
            End If
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return RetornoDLLParaRetornoEnum(ret)
    End Function

    ''' <summary>
    ''' Deletes all fingerprints of each listed PIS after confirming the device answers. An entry
    ''' equal to the last successfully processed PIS is skipped, so only adjacent duplicates
    ''' collapse. If any PIS was not registered, the result is PessoaNaoEncontrado even when others
    ''' were deleted. Otherwise the last mapped result is returned, and an empty list returns 0,
    ''' which equals OK.
    ''' </summary>
    Public Function ApagarBiometria(ByVal listaNumeroPIS As System.Collections.Generic.List(Of String)) As ResultadoComunicacao
        Dim ret, RetornoPessoa, Qtde, QtdeAtual As Integer
        Dim RetornoExclusao As Boolean
        Dim PisAnterior As String = ""
        QtdeAtual = 0
        Qtde = listaNumeroPIS.Count
        Try

            If VerificarComunicacaoEquipamento() = False Then
                Return ResultadoComunicacao.FalhaComunicacao
            End If

            ' Resetting here means a CancelarComunicacao call made before this method started has
            ' no effect.
            _cancel = False

            For Each NumeroPIS In listaNumeroPIS

                If PisAnterior <> NumeroPIS Then

                    QtdeAtual += 1
                    ' QtdeAtual counts only entries not skipped as adjacent duplicates, while Qtde
                    ' counts the whole list, so the final message can show fewer than the total.
                    RaiseEvent AtualizarStatusComunicacao("Apagando biometrias " & QtdeAtual.ToString & "/" & Qtde.ToString)

                    ' Each check lists every employee on the device again. Only
                    ' PessoaNaoEncontrado diverts the flow; any other failure from the check falls
                    ' through to the deletion attempt.
                    RetornoPessoa = VerificaPessoaCadastradaEquipamento(NumeroPIS)
                    If RetornoPessoa = ResultadoComunicacao.PessoaNaoEncontrado Then
                        RetornoExclusao = True
                        ' PisAnterior is not updated for an unregistered PIS, so an adjacent
                        ' repeat of it is checked again.
                        Continue For
                    End If

                    ret = KP1510_ExcluirDigitaisEmpregado(_ip, _chave, _porta, NumeroPIS)
                    ret = RetornoDLLParaRetornoEnum(ret)
                    If ret <> ResultadoComunicacao.OK Then
                        Return ret
                    End If

                    ' Cancellation is noticed only after the current PIS's fingerprints were
                    ' already deleted.
                    If _cancel Then
                        Return ResultadoComunicacao.ProcessoCancelado
                    End If

                    PisAnterior = NumeroPIS

                End If
            Next

        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try

        If RetornoExclusao Then
            Return ResultadoComunicacao.PessoaNaoEncontrado
        Else
            Return ret
        End If

    End Function

    ''' <summary>
    ''' Sends fingerprints from rows with n_pis, dedo and template columns. At the first row of each
    ''' PIS, that person's existing fingerprints are deleted once, then every row is registered.
    ''' Rows of one PIS must be adjacent, because a later separate group deletes what the earlier
    ''' group sent. Unregistered PIS rows are skipped, and the final result is PessoaNaoEncontrado
    ''' if any occurred.
    ''' </summary>
    Public Function EnviarDigitais(ByVal lista As DataTable) As ResultadoComunicacao

        Dim ret, RetornoPessoa, Qtde, QtdeAtual As Integer
        Dim RetornoCadastro As Boolean
        Dim PisAnterior As String = ""

        Qtde = lista.Rows.Count
        QtdeAtual = 0

        Try

            If VerificarComunicacaoEquipamento() = False Then
                Return ResultadoComunicacao.FalhaComunicacao
            End If

            _cancel = False

            For Each linha As DataRow In lista.Rows

                QtdeAtual += 1
                ' Progress counts every row, including rows later skipped for an unregistered PIS.
                RaiseEvent AtualizarStatusComunicacao("Enviando biometrias " & QtdeAtual.ToString & "/" & Qtde.ToString)

                If PisAnterior <> linha("n_pis").ToString Then
                    RetornoPessoa = VerificaPessoaCadastradaEquipamento(linha("n_pis").ToString)
                    If RetornoPessoa = ResultadoComunicacao.PessoaNaoEncontrado Then
                        RetornoCadastro = True
                        ' The row is skipped without updating PisAnterior, so the next row of the
                        ' same PIS repeats the employee check.
                        Continue For
                    End If

                    ret = KP1510_ExcluirDigitaisEmpregado(_ip, _chave, _porta, linha("n_pis").ToString)
                    ret = RetornoDLLParaRetornoEnum(ret)
                    If ret <> ResultadoComunicacao.OK Then
                        Return ret
                    End If

                    PisAnterior = linha("n_pis").ToString
                End If

                ' dedo must be convertible by CInt; a value that is not numeric throws and returns
                ' ErroDesconhecido, with earlier rows already on the device.
                ret = KP1510_CadastrarDigitaisEmpregado(_ip, _chave, _porta, linha("n_pis").ToString _
                                                    , CInt(linha("dedo")), linha("template").ToString)
                ret = RetornoDLLParaRetornoEnum(ret)
                If ret <> ResultadoComunicacao.OK Then
                    Return ret
                End If
                ' When cancellation is seen, the current row has already been registered.
                If _cancel Then
                    Return ResultadoComunicacao.ProcessoCancelado
                End If
            Next

        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try

        If RetornoCadastro Then
            Return ResultadoComunicacao.PessoaNaoEncontrado
        Else
            Return ret
        End If

    End Function

    ''' <summary>
    ''' Only sets the flag; it takes effect at the next check inside ApagarBiometria or
    ''' EnviarDigitais, for example when called from an AtualizarStatusComunicacao handler.
    ''' </summary>
    Public Sub CancelarComunicacao()
        _cancel = True
    End Sub

    ''' <summary>
    ''' Works only on a local file and never contacts the device. It appends one line, creating the
    ''' file if it is missing, in the form PIS, tab, name, three tabs, card number, which leaves two
    ''' empty columns between name and card.
    ''' </summary>
    Public Function SalvarListaFuncionariosArquivoTexto(ByVal Nome As String, ByVal NumeroCartao As String _
                                      , ByVal NumeroPIS As String, ByVal caminho As String) As ResultadoComunicacao
        Dim ret As Integer = 0
        Try
            Using escrita As New StreamWriter(caminho, True, System.Text.Encoding.Default)
                escrita.WriteLine(NumeroPIS & vbTab & Nome & vbTab & vbTab & vbTab & NumeroCartao)
            End Using
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return ResultadoComunicacao.OK
    End Function

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Only the listed codes are mapped; everything else, including the native success value 1 and
    ''' unlisted codes such as 2 or -7, returns OK.
    ''' </summary>
    Private Function RetornoDLLParaRetornoEnum(ByVal ret As Integer) As ResultadoComunicacao
        Select Case ret
            Case RET_COMU_FALHA_COMUNICACAO
                Return ResultadoComunicacao.FalhaComunicacao
            Case RET_COMU_FALHA_EXECUTAR_COMANDO
                Return ResultadoComunicacao.FalhaExecutarComando
            Case RET_COMU_PARAMETROS_INVALIDOS
                Return ResultadoComunicacao.ParametrosInvalidos
            Case RET_COMU_FALHA_CRIAR_ARQUIVO
                Return ResultadoComunicacao.FalhaAoCriarArquivo
            Case RET_COMU_CAMINHO_ARQUIVO_INVALIDO
                Return ResultadoComunicacao.CaminhoArquivoInválido
            Case RET_COMU_FALHA_DESCONECTAR
                Return ResultadoComunicacao.FalhaDesconectar
            Case RET_COMU_ERRO_DESCONHECIDO
                Return ResultadoComunicacao.ErroDesconhecido
            Case RET_COMU_PROCESSO_CANCELADO
                Return ResultadoComunicacao.ProcessoCancelado
            Case RET_COMU_PESSOA_NAO_ENCONTRADA
                Return ResultadoComunicacao.PessoaNaoEncontrado
            Case Else
                Return ResultadoComunicacao.OK
        End Select
    End Function

    ''' <summary>
    ''' Column order matters because ListarBiometrias adds rows positionally; dedo holds a letter as
    ''' String, not a number.
    ''' </summary>
    Private Function RetornarTabelaDigitaisVazia() As DataTable
        Dim tDados As New DataTable
        tDados.Columns.Add("n_pis", GetType(String))
        tDados.Columns.Add("dedo", GetType(String))
        tDados.Columns.Add("template", GetType(String))
        tDados.Columns.Add("template_codigo", GetType(String))
        Return tDados
    End Function

    ''' <summary>
    ''' Nothing is passed as the status buffer, so only the return code is used to decide whether
    ''' the device answers.
    ''' </summary>
    Private Function VerificarComunicacaoEquipamento() As Boolean
        Dim Result As ResultadoComunicacao
        Dim Retorno As Integer
        Retorno = KP1510_RecuperarStatusEquipamento(_ip, _chave, _porta, Nothing)
        Result = RetornoDLLParaRetornoEnum(Retorno)
        If Result = ResultadoComunicacao.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lists all employees into a file and compares the first 11 characters of each line with
    ''' numeroPis by exact match. A 12-character zero-padded PIS never matches. A missing output
    ''' file leaves the list empty and yields PessoaNaoEncontrado, and a line shorter than 11
    ''' characters throws, giving ErroDesconhecido.
    ''' </summary>
    Private Function VerificaPessoaCadastradaEquipamento(ByVal numeroPis As String) As ResultadoComunicacao
        Dim linhas As New List(Of String)
        Try
            Dim ret As Integer
            Dim dir As String = AppPath.Substring(0, AppPath.Length - 1)
            Dim arquivos As String()
            ' Older employee lists for this serial number are deleted so that the search after the
            ' listing reads only fresh output.
            arquivos = System.IO.Directory.GetFiles(dir, String.Format("Funcionarios_{0}*.txt", RetornaValorConfig("NumeroSerie")))
            For Each arq As String In arquivos
                File.Delete(arq)
            Next
            ret = KP1510_ListarEmpregadosCadastrados(_ip, _chave, _porta, dir)
            If ret = RET_COMU_OK Then
                Dim arquivoListaEmpregados As String = String.Empty
                arquivos = System.IO.Directory.GetFiles(dir, String.Format("Funcionarios_{0}*.txt", RetornaValorConfig("NumeroSerie")))
                If arquivos.Length > 0 Then
                    arquivoListaEmpregados = arquivos(0)
                End If
                If Not String.IsNullOrEmpty(arquivoListaEmpregados) Then
                    Using leitura As New StreamReader(arquivoListaEmpregados, System.Text.Encoding.Default)
                        Do While Not leitura.EndOfStream
                            linhas.Add(leitura.ReadLine.Substring(0, 11))
                        Loop
                        leitura.Close()
                    End Using
                End If

                If linhas.IndexOf(numeroPis) < 0 Then
                    Return ResultadoComunicacao.PessoaNaoEncontrado
                End If
            Else
                ' A failed listing returns the mapped native code instead of a lookup result, and
                ' callers treat this as a found person.
                Return RetornoDLLParaRetornoEnum(ret)
            End If
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        End Try
        Return ResultadoComunicacao.OK
    End Function

#End Region

End Class
