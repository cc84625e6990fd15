''' <summary>
''' Holds the program-wide state and helpers for one equipment session: the equipment code, the
''' "Automatico" flags for a run, and the connection settings kept in a per-equipment .cfg file.
''' CarregaConfigs fills the connection globals from that file, SalvarConfigs rewrites the file from
''' them, and SalvaValorConfig and RetornaValorConfig edit or read single keys in it. All four find
''' the file through RetornaNomeArquivoConfigs, so AppPath and CodigoEquipamento must be set before
''' any of them runs. The communication key is written through EncryptData and read back through
''' DecryptData. User messages go to a modal box, or to the text log when any automatic flag is on,
''' and GravaErro appends exception details to a separate log.
''' </summary>
Module modPRINCIPAL

    ''' <summary>
    ''' Padded to nine digits and combined with AppPath to form the config file name.
    ''' </summary>
    Public CodigoEquipamento As Integer
    Public AppPath As String
    ''' <summary>
    ''' When any of these five flags is True, Mensagem writes to the log instead of opening a box
    ''' that would wait for a user.
    ''' </summary>
    Public DataAutomatico As Boolean
    Public FuncionariosAutomatico As Boolean
    Public BatidasAutomatico As Boolean
    Public HorariosAutomatico As Boolean
    Public AcionamentosAutomatico As Boolean

    'variaveis para as informações do equipamento salvas no .cfg
    Public IP As String
    Public ChaveComu As String
    Public PortaTCP As String
    Public NumeroSerie As String
    Public VersaoFirmware As String
    Public MAC As String
    Public Gateway As String
    Public UltimoNSRLido As String
    Public ArquivoTexto As Boolean

    ''' <summary>
    ''' Hashed with MD5 to build the TripleDES key in both EncryptData and DecryptData. Changing it
    ''' means ChaveComunicacao values already saved can no longer be decrypted.
    ''' </summary>
    Private Const minhaChave As String = "<ENCRYPTION_KEY>"

    Public Sub CentralizaObjeto(ByVal controle As Control, ByVal pai As Control)
        Dim alturaPai As Integer = pai.Height
        ' Only when the parent's direct base type is Form, meaning a class derived from Form, are
        ' 34 pixels taken off its height. Example: a derived form of 400x300 with a 100x50 control
        ' gives a height of 266 and a location of (150, 108).
        If pai.GetType.BaseType Is GetType(Form) Then
            alturaPai -= 34
        End If

        ' Any exception raised while setting Location is swallowed, and the control stays where it
        ' was.
        Try
            With controle
                .Location = New Point((pai.Width \ 2) - (.Width \ 2), (alturaPai \ 2) - (.Height \ 2))
            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Sub GravaErro(e As Exception)
        Dim erro As New System.Text.StringBuilder

        erro.AppendLine(StrDup(30, "-"))
        erro.AppendLine(Now.ToString)
        erro.AppendLine(e.Message)

        ' A blank line takes the inner exception's place, so every entry has the same layout.
        If IsNothing(e.InnerException) Then
            erro.AppendLine("")
        Else
            erro.AppendLine(e.InnerException.ToString)
        End If

        erro.AppendLine(e.Source)
        erro.AppendLine(e.StackTrace)

        ' Up to ten attempts are made, 500 ms apart, about 5 seconds in all, so a log file that is
        ' briefly held open elsewhere does not lose the entry. If every attempt fails, the entry
        ' is dropped and nothing is raised.
        For index = 1 To 10
            Try
                Using arquivoLog As New IO.StreamWriter(Application.StartupPath & "\Log-Erros.txt", True, System.Text.Encoding.Default)
                    arquivoLog.WriteLine(erro)
                    arquivoLog.Close()
                End Using
                Exit For

            Catch ex As Exception
                Threading.Thread.Sleep(500)
            End Try

        Next
    End Sub

    Public Sub GravaLog(log As String)

        ' Uses the same ten tries with 500 ms waits as GravaErro. A message that still cannot be
        ' written is lost without notice.
        For index = 1 To 10
            Try
                Using arquivoLog As New IO.StreamWriter(Application.StartupPath & "\Log-KeyPass.txt", True, System.Text.Encoding.Default)

                    ' Each entry is one line: a timestamp, " - " and then the text.
                    arquivoLog.WriteLine("{0} - {1}", Now.ToString("dd/MM/yyyy HH:mm:ss"), log)

                    arquivoLog.Close()

                End Using
                Exit For
            Catch ex As Exception
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    Public Sub Mensagem(ByVal msg As String, ByVal estilo As MsgBoxStyle)
        If (BatidasAutomatico = True Or FuncionariosAutomatico = True Or DataAutomatico = True Or
            HorariosAutomatico = True Or AcionamentosAutomatico = True) Then
            GravaLog(msg)
        Else
            MsgBox(msg, estilo)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for empty input. Otherwise the ASCII bytes are encrypted with TripleDES and the
    ''' ciphertext is returned as Base64, which is the form SalvarConfigs writes to the file.
    ''' </summary>
    Public Function EncryptData(ByVal xDATA As String) As String ' Ciphers the Plain Text String passed in.
        If xDATA = "" Then Return ("")
        Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim hashMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        ' MD5 yields 16 bytes, which TripleDES accepts as a two-part key. DecryptData derives its
        ' key the same way, and that is what lets the two functions reverse each other.
        des.Key = hashMD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(minhaChave))
        ' ECB uses no IV, so the Base64 text alone is enough to decrypt the value later.
        des.Mode = System.Security.Cryptography.CipherMode.ECB ' This one is the mode, simplest one
        Dim desencrypta As System.Security.Cryptography.ICryptoTransform = des.CreateEncryptor()
        ' Characters outside ASCII turn into '?' at this point, so they come back as '?' after
        ' decryption.
        Dim buff() As Byte = System.Text.Encoding.ASCII.GetBytes(xDATA)
        Dim str As String = Convert.ToBase64String(desencrypta.TransformFinalBlock(buff, 0, buff.Length))
        Return (str)
    End Function

    Public Function DecryptData(ByVal xDATA As String) As String
        If xDATA = "" Then Return ("")
        Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim hashMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        des.Key = hashMD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(minhaChave))
        des.Mode = System.Security.Cryptography.CipherMode.ECB
        Dim desencrypta As System.Security.Cryptography.ICryptoTransform = des.CreateDecryptor()
        ' Text that is not valid Base64 throws FormatException. Nothing here catches it, so a
        ' damaged ChaveComunicacao line makes CarregaConfigs raise.
        Dim buff() As Byte = Convert.FromBase64String(xDATA)
        Dim str As String = System.Text.ASCIIEncoding.ASCII.GetString(desencrypta.TransformFinalBlock(buff, 0, buff.Length))
        Return (str)
    End Function

    Public Function RetornaNomeArquivoConfigs() As String
        ' Example: AppPath "C:\App\" and CodigoEquipamento 42 give "C:\App\000000042.cfg". AppPath
        ' is joined without a separator, so it must already end with one.
        Return String.Format("{0}{1}.cfg", AppPath, CodigoEquipamento.ToString("000000000"))
    End Function

    Public Function CarregaConfigs() As Boolean
        Dim nomeArquivoConfig As String = RetornaNomeArquivoConfigs()
        If IO.File.Exists(nomeArquivoConfig) Then
            Dim linha As String
            Dim posSeparador As Integer

            Using arquivoConfig As New System.IO.StreamReader(nomeArquivoConfig, System.Text.Encoding.Default)
                While Not arquivoConfig.EndOfStream
                    linha = arquivoConfig.ReadLine
                    ' The line is split at the first '=' only, so a value may itself contain '='.
                    posSeparador = linha.IndexOf("="c)
                    If posSeparador <> -1 Then
                        ' Keys are matched by case-sensitive prefix, and the first matching branch
                        ' wins, so a line such as "IPX=..." would also set IP. Keys that match no
                        ' branch are ignored.
                        If linha.StartsWith("IP") Then
                            IP = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("ChaveComunicacao") Then
                            ChaveComu = DecryptData(linha.Substring(posSeparador + 1))
                        ElseIf linha.StartsWith("PortaTCP") Then
                            PortaTCP = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("NumeroSerie") Then
                            NumeroSerie = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("VersaoFirmware") Then
                            VersaoFirmware = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("MAC") Then
                            MAC = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("Gateway") Then
                            Gateway = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("UltimoNSR") Then
                            UltimoNSRLido = linha.Substring(posSeparador + 1)
                        ElseIf linha.StartsWith("ArquivoTexto") Then
                            ' CBool accepts the "True"/"False" text that SalvarConfigs writes. Any
                            ' other text throws InvalidCastException.
                            ArquivoTexto = CBool(linha.Substring(posSeparador + 1))
                        End If
                    End If
                End While
                arquivoConfig.Close()
            End Using
            Return True
        Else
            ' When the file is missing, False is returned and every global keeps its current
            ' value.
            Return False
        End If
    End Function

    Public Sub SalvarConfigs()
        Dim ultimoNSR As UInt64
        ' If UltimoNSRLido is empty or not a number, parsing fails and leaves 0, so "UltimoNSR=0"
        ' is written.
        UInt64.TryParse(UltimoNSRLido, ultimoNSR)

        ' The file is rewritten from scratch with only these nine keys. Keys added through
        ' SalvaValorConfig are not carried over.
        Using arquivo As New IO.StreamWriter(RetornaNomeArquivoConfigs(), False, System.Text.Encoding.Default)
            arquivo.WriteLine("IP={0}", IP)
            arquivo.WriteLine("ChaveComunicacao={0}", EncryptData(ChaveComu))
            arquivo.WriteLine("PortaTCP={0}", PortaTCP)
            arquivo.WriteLine("NumeroSerie={0}", NumeroSerie)
            arquivo.WriteLine("VersaoFirmware={0}", VersaoFirmware)
            arquivo.WriteLine("MAC={0}", MAC)
            arquivo.WriteLine("Gateway={0}", Gateway)
            arquivo.WriteLine("UltimoNSR={0}", ultimoNSR.ToString)
            arquivo.WriteLine("ArquivoTexto={0}", ArquivoTexto.ToString)
        End Using
    End Sub

    Public Function RetornaMensagemErro(erro As ComunicacaoKP1510.ResultadoComunicacao) As String
        ' FalhaDesconectar returns the same text as FalhaComunicacao. Every value not listed here,
        ' success included, falls to Case Else and returns "OK".
        Select Case erro
            Case ComunicacaoKP1510.ResultadoComunicacao.FalhaComunicacao
                Return "Houve uma falha na comunicação"
            Case ComunicacaoKP1510.ResultadoComunicacao.FalhaExecutarComando
                Return "Houve uma falha ao executar a ação"
            Case ComunicacaoKP1510.ResultadoComunicacao.ParametrosInvalidos
                Return "Os parâmetros informados são inválidos"
            Case ComunicacaoKP1510.ResultadoComunicacao.FalhaDesconectar
                Return "Houve uma falha na comunicação"
            Case ComunicacaoKP1510.ResultadoComunicacao.ErroDesconhecido
                Return "Houve um erro desconhecido"
            Case ComunicacaoKP1510.ResultadoComunicacao.ProcessoCancelado
                Return "Processo cancelado"
            Case ComunicacaoKP1510.ResultadoComunicacao.PessoaNaoEncontrado
                Return "Existem pessoas não cadastradas no equipamento para estas digitais, " &
                            "por favor envie os funcionários em Enviar e Receber"
            Case Else
                Return "OK"
        End Select
    End Function

    ''' <summary>
    ''' Each character in Comacento is replaced by the character at the same index in Semacento, and
    ''' every occurrence is replaced. Example: "Ação nº" becomes "Acao no".
    ''' </summary>
    Public Function Tira_Acentos(ByVal Palavra As String) As String
        Dim Comacento(35) As Char
        Dim Semacento(35) As Char
        Comacento(0) = "à"
        Comacento(1) = "À"
        Comacento(2) = "º"
        Comacento(3) = "Ã"
        Comacento(4) = "Â"
        Comacento(5) = "Á"
        Comacento(6) = "Ä"
        Comacento(7) = "Ç"

        Comacento(8) = "É"
        Comacento(9) = "Ê"
        Comacento(10) = "Ë"
        Comacento(11) = "Í"

        Comacento(12) = "Ó"
        Comacento(13) = "Ô"
        Comacento(14) = "Õ"
        Comacento(15) = "Ö"

        Comacento(16) = "Ú"
        Comacento(17) = "Ü"
        Comacento(18) = "á"
        Comacento(19) = "â"

        Comacento(21) = "ä"
        Comacento(22) = "ç"
        Comacento(23) = "é"
        Comacento(24) = "ê"
        Comacento(25) = "ë"

        Comacento(26) = "í"
        Comacento(27) = "ó"
        Comacento(28) = "ô"
        Comacento(29) = "õ"
        Comacento(30) = "ö"
        Comacento(31) = "ú"
        Comacento(32) = "ã"

        Semacento(0) = "a"
        Semacento(1) = "A"
        Semacento(2) = "o"
        Semacento(3) = "A"
        Semacento(4) = "A"
        Semacento(5) = "A"
        Semacento(6) = "A"
        Semacento(7) = "C"

        Semacento(8) = "E"
        Semacento(9) = "E"
        Semacento(10) = "E"
        Semacento(11) = "I"

        Semacento(12) = "O"
        Semacento(13) = "O"
        Semacento(14) = "O"
        Semacento(15) = "O"

        Semacento(16) = "U"
        Semacento(17) = "U"
        Semacento(18) = "a"
        Semacento(19) = "a"

        Semacento(20) = "a"
        Semacento(21) = "a"
        Semacento(22) = "c"
        Semacento(23) = "e"
        Semacento(24) = "e"
        Semacento(25) = "e"

        Semacento(26) = "i"
        Semacento(27) = "o"
        Semacento(28) = "o"
        Semacento(29) = "o"
        Semacento(30) = "o"
        Semacento(31) = "u"
        Semacento(32) = "a"

        Dim X As Integer
        For X = 0 To Comacento.Length - 1
            ' The IndexOf test only skips the Replace call for characters that do not appear, and
            ' the result is the same either way.
            If Palavra.IndexOf(Comacento(X)) <> -1 Then
                Palavra = Palavra.Replace(Comacento(X), Semacento(X))
            End If
        Next
        Return Palavra
    End Function

    Function TiraZerosEsquerda(texto As String) As String
        Dim resultado As String = ""

        ' Nothing returns "". Otherwise the text is trimmed and returned from its first non-'0'
        ' character. Example: " 00120 " gives "120", and "000" gives "".
        If texto IsNot Nothing Then
            texto = texto.Trim

            For t As Integer = 0 To texto.Length - 1
                If texto(t).Equals("0"c) = False Then
                    resultado = texto.Substring(t)
                    Exit For
                End If
            Next
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Rewrites the config file with one key changed or added. The file must exist, since opening
    ''' the StreamReader on a missing file throws.
    ''' </summary>
    Public Sub SalvaValorConfig(NomeConfig As String, ValorConfig As String)
        'carrego os dados existentes
        Dim sbValores As New System.Text.StringBuilder
        Dim linha As String
        Dim posSeparador As Integer
        Dim nomeArquivoConfig As String = RetornaNomeArquivoConfigs()
        Dim nomeInformado As String = NomeConfig
        Dim encontrado As Boolean = False

        NomeConfig = NomeConfig.ToLower

        Using arquivoConfig As New System.IO.StreamReader(nomeArquivoConfig, System.Text.Encoding.Default)
            While Not arquivoConfig.EndOfStream
                linha = arquivoConfig.ReadLine
                posSeparador = linha.IndexOf("="c)

                If posSeparador > -1 Then
                    ' Names are compared without regard to case. A replaced line keeps the key
                    ' spelling found in the file, and every matching line is replaced.
                    If linha.Substring(0, posSeparador).ToLower.Equals(NomeConfig) Then
                        ' The value is written exactly as given. CarregaConfigs decrypts
                        ' ChaveComunicacao, so a value for that key must already have gone through
                        ' EncryptData.
                        sbValores.AppendLine(String.Format("{0}={1}", linha.Substring(0, posSeparador), ValorConfig))
                        encontrado = True
                    Else
                        sbValores.AppendLine(linha)
                    End If
                Else
                    sbValores.AppendLine(linha)
                End If
            End While
            arquivoConfig.Close()
        End Using

        ' A name the file does not hold yet is added at its end.
        If Not encontrado Then sbValores.AppendLine(String.Format("{0}={1}", nomeInformado, ValorConfig))

        'salvo os valores de volta
        Using arquivoConfig As New System.IO.StreamWriter(nomeArquivoConfig, False, System.Text.Encoding.Default)
            arquivoConfig.Write(sbValores.ToString)
            arquivoConfig.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the raw text after the first '=' on the first line whose key matches without regard
    ''' to case. It returns "" when the file or the key is missing, and it decrypts nothing.
    ''' </summary>
    Public Function RetornaValorConfig(NomeConfig As String) As String
        Dim valorConfig As String = String.Empty
        Dim linha As String
        Dim posSeparador As Integer
        Dim nomeArquivoConfig As String = RetornaNomeArquivoConfigs()

        NomeConfig = NomeConfig.ToLower

        If IO.File.Exists(nomeArquivoConfig) Then
            Using arquivoConfig As New System.IO.StreamReader(nomeArquivoConfig, System.Text.Encoding.Default)
                While Not arquivoConfig.EndOfStream
                    linha = arquivoConfig.ReadLine
                    posSeparador = linha.IndexOf("="c)

                    If posSeparador > -1 Then
                        If linha.Substring(0, posSeparador).ToLower = NomeConfig Then
                            valorConfig = linha.Substring(posSeparador + 1)
                            Exit While
                        End If
                    End If
                End While
                arquivoConfig.Close()
            End Using
        End If

        Return valorConfig
    End Function
End Module
