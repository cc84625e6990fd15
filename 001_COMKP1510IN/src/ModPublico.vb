Imports zkemkeeper
Imports System.Text
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Reflection

Module ModPublico

    ''' <summary>
    ''' Informa se deve gravar o log de debug...
    ''' </summary>
    Public EstaDebugando As Boolean

    ''' <summary>
    ''' Informa se o modo Silencioso esta ativado ou nao.
    ''' </summary>
    Public Silence As Boolean

    ''' <summary>
    ''' Numero do Equipamento
    ''' </summary>
    Public NumeroEquipamento As Integer

    ''' <summary>
    ''' Informa se o equipamento possui a opção de agendamento de Data e Hora
    ''' </summary>
    Public AgendDataHora As Boolean

    ''' <summary>
    ''' Informa se o equipamento possui a opção de agendamento de Lista
    ''' </summary>
    Public AgendLista As Boolean

    ''' <summary>
    ''' Informa se o equipamento possui a opção de agendamento da Razão Social do empregador
    ''' </summary>
    Public AgendEmpregador As Boolean

    ''' <summary>
    ''' Informa se o equipamento possui a opção de agendamento de Coleta de Marcações
    ''' </summary>
    Public AgendColeta As Boolean

    ''' <summary>
    ''' Caminho da Aplicacao
    ''' </summary>
    Public CaminhoAplicacao As String = My.Application.Info.DirectoryPath

    ''' <summary>
    ''' Caminho do Arquivo Temporario de Configuracoes...
    ''' </summary>
    Public Function RetornarCaminhoArquivoConfigs() As String

        Dim Resul As String

        Resul = CaminhoAplicacao
        ' The number is padded to six digits and joined to CaminhoAplicacao with no separator
        ' added here; equipment 12 gives "000012.cfg" after that path.
        Resul &= NumeroEquipamento.ToString("000000")
        Resul &= ".cfg"

        Return Resul

    End Function

    ''' <summary>
    ''' Retorna a descrição de um Enumerador declarado com o atributo Description
    ''' </summary>
    ''' <param name="valorEnum">Uma constante enumerada</param>
    ''' <returns>A descrição da constante</returns>
    Public Function RetornaDescricaoValorEnum(ByVal valorEnum As [Enum]) As String

        Dim desc As DescriptionAttribute
        Dim t As Type

        t = valorEnum.GetType()
        ' valorEnum must be a declared member: an undefined or combined value names no field, so
        ' GetField returns Nothing and the next line fails.
        Dim fi As FieldInfo = t.GetField(valorEnum.ToString())
        Dim attributes() As Object = fi.GetCustomAttributes(GetType(DescriptionAttribute), False)


        ' Without a Description attribute the result is an empty string, not the member name.
        If attributes.Length > 0 Then
            desc = attributes(0)
            Return desc.Description
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Centraliza um objeto no TabControl.
    ''' </summary>
    Public Sub CentralizaObjeto(ByVal controle As Control, ByVal pai As Control)
        Dim Altura As Integer
        Altura = pai.Height
        ' The 34-pixel allowance applies only when pai's direct base type is Form; a plain Form or
        ' a deeper subclass keeps its full height.
        If pai.GetType.BaseType Is GetType(Form) Then Altura = Altura - 34
        Try
            With controle
                ' Integer halves: pai 400 wide and controle 100 wide give X = 150. Any failure is
                ' swallowed and leaves the control where it was.
                .Location = New System.Drawing.Point _
        ((pai.Width \ 2) - (.Width \ 2), (Altura \ 2) - (.Height \ 2))
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Informa se deve ser exibido mensagens durante a execucao do programa
    ''' </summary>
    Public Sub Mensagem(ByVal Msg As String, ByVal Estilo As MsgBoxStyle)

        ' In silent mode no dialog is shown; the message is appended to log.txt with the system
        ' default encoding.
        If Silence = True Then
            Using ArqLog As New StreamWriter(CaminhoAplicacao & "log.txt", True, System.Text.Encoding.Default)
                ArqLog.WriteLine(Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & Msg)
                ArqLog.Close()
            End Using
        Else
            MsgBox(Msg, Estilo, "KP1510-IN")
        End If
    End Sub

    ''' <summary>
    ''' Grava uma linha informando que foi realizada um funcao com Sucesso...
    ''' </summary>
    ''' <param name="nomeFuncao">Nome da Funcao chamada</param>
    ''' <param name="descricaoParametros">Parametros passados para a funcao</param>
    Public Sub LogDebugSucesso(ByVal nomeFuncao As String, ByVal descricaoParametros As String)

        ' Each call appends one line to debug.txt, and only while EstaDebugando is True.
        If EstaDebugando = False Then
            Exit Sub
        End If

        Dim LogDataHora As String
        Dim LogDescricao As String

        LogDataHora = Now.ToString("dd/MM/yyyy HH:mm:ss")
        LogDescricao = String.Format("{0} - Sucesso ao chamar {1}: {2}{3}", LogDataHora, nomeFuncao, descricaoParametros, Environment.NewLine)

        My.Computer.FileSystem.WriteAllText(CaminhoAplicacao & "debug.txt", LogDescricao, True)


    End Sub

    ''' <summary>
    ''' Grava uma linha informando se houve falha ao chamar uma funcao
    ''' </summary>
    ''' <param name="nomeFuncao">Nome da funcao chamada</param>
    ''' <param name="com">Acesso ao ultimo erro</param>
    Public Sub LogDebugFalha(ByVal nomeFuncao As String, ByVal com As zkemkeeper.CZKEM)

        If EstaDebugando = False Then
            Exit Sub
        End If

        Dim erro As Integer
        Dim logDataHora As String
        Dim logDescricao As String

        'Obtendo o ultimo erro...
        com.GetLastError(erro)

        ' The logged value is the numeric code GetLastError left in erro, not a message text.
        logDataHora = Now.ToString("dd/MM/yyyy HH:mm:ss")
        logDescricao = String.Format("{0} - Falha ao chamar {1}: {2}{3}", logDataHora, nomeFuncao, erro, Environment.NewLine)

        My.Computer.FileSystem.WriteAllText(CaminhoAplicacao & "debug.txt", logDescricao, True)

    End Sub

    ''' <summary>
    ''' Grava um erro
    ''' </summary>
    Public Sub GravarErro(ByVal e As Exception)

        Dim txtErro As New System.Text.StringBuilder
        txtErro.AppendLine(StrDup(30, "-"))
        txtErro.AppendLine(Now.ToString())
        txtErro.AppendLine(e.Message)
        ' A blank line stands in for a missing inner exception, so every entry keeps the same
        ' shape.
        If IsNothing(e.InnerException) Then
            txtErro.AppendLine("")
        Else
            txtErro.AppendLine(e.InnerException.ToString)
        End If
        txtErro.AppendLine(e.Source)
        txtErro.AppendLine(e.StackTrace)
        ' Up to ten attempts, each failure followed by 500 ms of sleep, blocks the caller for
        ' about 5 seconds at worst; after the tenth failure the entry is dropped without notice.
        For tentativas As Integer = 1 To 10
            Try
                ' This log is under Application.StartupPath with a backslash, unlike the other
                ' logs built from CaminhoAplicacao.
                Using write As New System.IO.StreamWriter(Application.StartupPath & "\Log-Erros.txt", True)
                    write.WriteLine(txtErro)
                End Using
                Exit For
            Catch ex As Exception
                System.Threading.Thread.Sleep(500)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Retira os acentos das palavras.
    ''' </summary>
    Public Function TirarAcentos(ByVal palavra As String) As String

        ' Both arrays have 36 slots but only 0 to 32 are filled; slots 33 to 35 hold Chr(0), which
        ' maps to itself.
        Dim Com(35) As Char
        Dim Sem(35) As Char
        Dim i As Integer

        Com(0) = "à"
        Com(1) = "À"
        Com(2) = "º"
        Com(3) = "Ã"
        Com(4) = "Â"
        Com(5) = "Á"
        Com(6) = "Ä"
        Com(7) = "Ç"
        Com(8) = "É"
        Com(9) = "Í"
        Com(10) = "Ñ"
        Com(11) = "Ì"
        Com(12) = "Ó"
        Com(13) = "Ô"
        Com(14) = "Õ"
        Com(15) = "Ö"
        Com(16) = "Ú"
        Com(17) = "Ü"
        Com(18) = "á"
        Com(19) = "â"
        Com(20) = "ñ"
        Com(21) = "ä"
        Com(22) = "ç"
        Com(23) = "é"
        Com(24) = "ê"
        Com(25) = "ë"
        Com(26) = "í"
        Com(27) = "ó"
        Com(28) = "ô"
        Com(29) = "õ"
        Com(30) = "ö"
        Com(31) = "ú"
        Com(32) = "ã"

        Sem(0) = "a"
        Sem(1) = "A"
        Sem(2) = "o"
        Sem(3) = "A"
        Sem(4) = "A"
        Sem(5) = "A"
        Sem(6) = "A"
        Sem(7) = "C"
        Sem(8) = "E"
        Sem(9) = "I"
        Sem(10) = "N"
        Sem(11) = "I"
        Sem(12) = "O"
        Sem(13) = "O"
        Sem(14) = "O"
        Sem(15) = "O"
        Sem(16) = "U"
        Sem(17) = "U"
        Sem(18) = "a"
        Sem(19) = "a"
        Sem(20) = "n"
        Sem(21) = "a"
        Sem(22) = "c"
        Sem(23) = "e"
        Sem(24) = "e"
        Sem(25) = "e"
        Sem(26) = "i"
        Sem(27) = "o"
        Sem(28) = "o"
        Sem(29) = "o"
        Sem(30) = "o"
        Sem(31) = "u"
        Sem(32) = "a"

        ' Replacement is one character for one, so the length never changes; characters not in Com
        ' pass through. palavra must not be Nothing.
        For i = 0 To Com.Length - 1
            If palavra.IndexOf(Com(i)) <> -1 Then
                palavra = palavra.Replace(Com(i), Sem(i))
            End If
        Next

        Return (palavra)

    End Function
    Public Function SomenteNumeros(ByVal campo As Object) As String


        Dim str As String = campo.ToString()
        Dim result As New StringBuilder

        Dim i As Integer

        ' Char.IsNumber also accepts non-ASCII numerals; "123.456-7" gives "1234567".
        For i = 0 To str.Length - 1
            If (Char.IsNumber(str.Chars(i))) Then
                result.Append(str.Chars(i))
            End If
        Next

        ' Input with no digits returns "0", never an empty string.
        If (result.Length = 0) Then
            result.Append("0")
        End If

        Return result.ToString

    End Function

    ''' <summary>
    ''' Trims, then drops leading zeros: " 00120" gives "120". Nothing, blank or all-zero input
    ''' gives an empty string.
    ''' </summary>
    Public Function TirarZerosAEsquerda(ByVal texto As String) As String

        Dim Aux = ""

        If texto IsNot Nothing Then

            texto = texto.Trim()

            For i = 0 To texto.Length - 1
                If texto(i) <> "0" Then
                    Aux = texto.Substring(i)
                    Exit For
                End If
            Next

        End If

        Return Aux

    End Function

    ''' <summary>
    ''' Método utilizado para Validar o PIS
    ''' </summary>
    Public Function ValidarPIS(ByVal NPis As String) As Boolean

        Dim Aux As String

        'Removendo os caracteres com formatação da String
        Aux = SomenteNumeros(NPis)

        'Removendo os Zeros a esquerda para poder contar o tamanho correto.
        Aux = TirarZerosAEsquerda(Aux)

        'Caso não tenha 12 dígitos. Colocar 0's a esquerda até completar 12
        If Aux.Length < 12 Then
            ' Only the digit count is checked, not a check digit: "123.45678.90-1" has 11 digits,
            ' pads to "012345678901" and passes.
            Aux = Aux.PadLeft(12, "0")

            'Ao Validar o PIS. Caso seja 0 ou Nulo, deve ser desconsiderado. Pois no Folharh/Essencial o PIS Deve ficar Obrigatório 
            'Continuar com o valor 0 em zero ou nulo a PARTIR DE HOJE 20/01/2017
            If TirarZerosAEsquerda(Aux) = "" Then
                ' Reached when the input had no digits or only zeros.
                Return False
            End If

        ElseIf Aux.Length > 12 Then
            Return False
        End If

        Return True
    End Function


    Public Function ValidarCei(cei As String) As Boolean

        Dim x As Integer
        Dim lin As String
        Dim ddp1 As Integer
        Dim ddp2 As Integer
        Dim ddp3 As Integer

        ' Length is checked as given, so a CEI with formatting marks fails. cei must not be
        ' Nothing.
        If cei.Length <> 12 Then Return False

        x = 0
        ' Val turns a non-digit into 0; with these weights the sum is at most 432.
        x = x + (Val(Mid(cei, 1, 1)) * 7)
        x = x + (Val(Mid(cei, 2, 1)) * 4)
        x = x + (Val(Mid(cei, 3, 1)) * 1)
        x = x + (Val(Mid(cei, 4, 1)) * 8)
        x = x + (Val(Mid(cei, 5, 1)) * 5)
        x = x + (Val(Mid(cei, 6, 1)) * 2)
        x = x + (Val(Mid(cei, 7, 1)) * 1)
        x = x + (Val(Mid(cei, 8, 1)) * 6)
        x = x + (Val(Mid(cei, 9, 1)) * 3)
        x = x + (Val(Mid(cei, 10, 1)) * 7)
        x = x + (Val(Mid(cei, 11, 1)) * 4)

        ' The tens and units digits of the sum are added, and the units digit of that total is
        ' kept. "100000000003" sums to 7, giving "007", 0+7 = 7, so the twelfth digit must be 10-7
        ' = 3.
        lin = Format(x, "0##")
        ddp1 = Mid(lin, 2, 1)
        ddp2 = Mid(lin, 3, 1)
        lin = Format(ddp1 + ddp2, "0#")
        ddp1 = Mid(lin, 2, 1)
        ' A non-digit twelfth character makes this conversion throw instead of returning False.
        ddp3 = Mid(cei, 12, 1)

        ' If the kept digit is 0 the twelfth digit must be 0 too.
        If ddp3 = (10 - ddp1) Mod 10 Then
            Return True
        Else
            Return False
        End If

    End Function

End Module
