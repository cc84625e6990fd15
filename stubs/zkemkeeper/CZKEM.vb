' Stand-in for the KP1510-IN clock and its maker's SDK (zkemkeeper.CZKEM), which can't be had
' here. The clock's memory is kept in plain text files, one record a line and fields split by
' tabs, in the folder named by the environment variable ZKEM_RELOGIO, else "relogio" beside this
' assembly: relogio.txt (chave, firmware, capacidade_usuarios, capacidade_registros, hora as
' name=value), usuarios.txt (identifier, name, password, privilege, PIS, CPF, card), digitais.txt
' (identifier, finger, flag, template), marcacoes.txt (NSR, PIS, yyyy-MM-dd HH:mm:ss) and
' empregador.txt.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq

Public Class CZKEM

    Private Const ERRO_SEM_DADOS As Integer = 0
    Private Const ERRO_COMUNICACAO As Integer = -1
    Private Const ERRO_NAO_ENCONTRADO As Integer = -4

    Private m_chave As Integer
    Private m_conectado As Boolean
    Private m_ultimoErro As Integer
    Private m_usuarios As List(Of String())
    Private m_posicaoUsuario As Integer
    Private m_marcacoes As List(Of String())
    Private m_posicaoMarcacao As Integer

#Region "Memória do relógio"

    Private Shared Function Caminho(arquivo As String) As String
        Dim pasta = Environment.GetEnvironmentVariable("ZKEM_RELOGIO")
        If String.IsNullOrEmpty(pasta) Then pasta = Path.Combine(Path.GetDirectoryName(GetType(CZKEM).Assembly.Location), "relogio")
        Directory.CreateDirectory(pasta)
        Return Path.Combine(pasta, arquivo)
    End Function

    Private Shared Function Ler(arquivo As String) As List(Of String())
        If Not File.Exists(Caminho(arquivo)) Then Return New List(Of String())
        Return File.ReadAllLines(Caminho(arquivo)).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList()
    End Function

    Private Shared Sub Gravar(arquivo As String, linhas As IEnumerable(Of String()))
        File.WriteAllLines(Caminho(arquivo), linhas.Select(Function(l) String.Join(ControlChars.Tab, l)))
    End Sub

    Private Shared Function Config(nome As String, padrao As String) As String
        Dim linha = Ler("relogio.txt").FirstOrDefault(Function(l) l(0).Split("="c)(0).Trim() = nome)
        Return If(linha Is Nothing, padrao, linha(0).Substring(linha(0).IndexOf("="c) + 1).Trim())
    End Function

    Private Shared Sub SalvarConfig(nome As String, valor As String)
        Dim linhas = Ler("relogio.txt").Where(Function(l) l(0).Split("="c)(0).Trim() <> nome).ToList()
        linhas.Add({nome & "=" & valor})
        Gravar("relogio.txt", linhas)
    End Sub

    Private Function Conectado() As Boolean
        If Not m_conectado Then m_ultimoErro = ERRO_COMUNICACAO
        Return m_conectado
    End Function

    Private Function Falha(codigo As Integer) As Boolean
        m_ultimoErro = codigo
        Return False
    End Function

#End Region

#Region "Comunicação"

    Public Function SetCommPassword(chave As Integer) As Boolean
        m_chave = chave
        Return True
    End Function

    Public Function SetAesPassword(chave As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The address and port are ignored in this stub, which connects only when the key given to
    ''' SetCommPassword equals relogio.txt's chave (1 by default); the SDK's Connect_Net opens a
    ''' network connection to the clock at that address and port.
    ''' </summary>
    Public Function Connect_Net(enderecoIp As String, porta As Integer) As Boolean
        m_marcacoes = Nothing
        m_conectado = Config("chave", "1") = m_chave.ToString()
        Return Conectado()
    End Function

    Public Function SetOprateCPF(equipamento As Integer, cpf As String) As Boolean
        Return Conectado()
    End Function

    ''' <summary>
    ''' The habilitar argument is ignored in this stub, so the call only checks the connection; the
    ''' SDK's EnableDevice turns the clock's keypad, card and fingerprint reading off or back on.
    ''' </summary>
    Public Function EnableDevice(equipamento As Integer, habilitar As Boolean) As Boolean
        Return Conectado()
    End Function

    Public Sub Disconnect()
        m_conectado = False
    End Sub

    Public Function GetLastError(ByRef codigo As Integer) As Boolean
        codigo = m_ultimoErro
        Return True
    End Function

#End Region

#Region "Equipamento"

    Public Function SetDeviceTime(equipamento As Integer) As Boolean
        If Not Conectado() Then Return False
        SalvarConfig("hora", Now.ToString("yyyy-MM-dd HH:mm:ss"))
        Return True
    End Function

    Public Function GetFirmwareVersion(equipamento As Integer, ByRef versao As String) As Boolean
        If Not Conectado() Then Return False
        versao = Config("firmware", "1.0")
        Return True
    End Function

    ''' <summary>
    ''' Status 1 counts administrators, 2 users, 3 templates; 8 and 9 are the user and record
    ''' capacities.
    ''' </summary>
    Public Function GetDeviceStatus(equipamento As Integer, tipo As Integer, ByRef valor As Integer) As Boolean
        If Not Conectado() Then Return False
        ' Only codes 1, 2, 3, 8 and 9 are answered in this stub; any other, such as 6 for the
        ' attendance record count, fails with -4, whereas the SDK reports those too.
        Select Case tipo
            Case 1 : valor = Ler("usuarios.txt").Where(Function(u) u(3) <> "0").Count()
            Case 2 : valor = Ler("usuarios.txt").Count
            Case 3 : valor = Ler("digitais.txt").Count
            Case 8 : valor = CInt(Config("capacidade_usuarios", "3000"))
            Case 9 : valor = CInt(Config("capacidade_registros", "100000"))
            Case Else : Return Falha(ERRO_NAO_ENCONTRADO)
        End Select
        Return True
    End Function

    Public Function SetEmployer(equipamento As Integer, nome As String, tipoDocumento As Integer, documento As String, cei As String, endereco As String) As Boolean
        If Not Conectado() Then Return False
        Gravar("empregador.txt", {New String() {tipoDocumento.ToString(), documento, cei, nome, endereco}})
        Return True
    End Function

#End Region

#Region "Usuários"

    Public Function ReadAllUserID(equipamento As Integer) As Boolean
        If Not Conectado() Then Return False
        m_usuarios = Ler("usuarios.txt")
        m_posicaoUsuario = 0
        Return True
    End Function

    Public Function SSR_GetAllUserInfoEx_BZ900(equipamento As Integer, ByRef identificador As String, ByRef nome As String, ByRef senha As String, ByRef privilegio As Integer, ByRef pis As String, ByRef cpf As String, ByRef cartao As String) As Boolean
        If Not Conectado() Then Return False
        If m_usuarios Is Nothing OrElse m_posicaoUsuario >= m_usuarios.Count Then Return Falha(ERRO_SEM_DADOS)
        Dim u = m_usuarios(m_posicaoUsuario)
        m_posicaoUsuario += 1
        identificador = u(0) : nome = u(1) : senha = u(2) : privilegio = CInt(u(3)) : pis = u(4) : cpf = u(5) : cartao = u(6)
        Return True
    End Function

    Public Function SSR_SetUserInfoEx_BZ900(equipamento As Integer, identificador As String, nome As String, senha As String, privilegio As Integer, pis As String, cpf As String, cartao As String) As Boolean
        If Not Conectado() Then Return False
        Dim usuarios = Ler("usuarios.txt").Where(Function(u) u(0) <> identificador).ToList()
        usuarios.Add({identificador, nome, senha, privilegio.ToString(), pis, cpf, cartao})
        Gravar("usuarios.txt", usuarios)
        Return True
    End Function

    ''' <summary>
    ''' The dados argument is ignored in this stub, which always removes the user and all their
    ''' templates; in the SDK this backup number chooses what is deleted, such as a single finger,
    ''' the password or the whole user.
    ''' </summary>
    Public Function SSR_DeleteEnrollDataExt_BZ900(equipamento As Integer, identificador As String, dados As Integer) As Boolean
        If Not Conectado() Then Return False
        Dim usuarios = Ler("usuarios.txt")
        If Not usuarios.Any(Function(u) u(0) = identificador) Then Return Falha(ERRO_NAO_ENCONTRADO)
        Gravar("usuarios.txt", usuarios.Where(Function(u) u(0) <> identificador))
        Gravar("digitais.txt", Ler("digitais.txt").Where(Function(d) d(0) <> identificador))
        Return True
    End Function

#End Region

#Region "Marcações"

    Public Function SetSeekPosition(equipamento As Integer, nsr As Integer) As Boolean
        If Not Conectado() Then Return False
        m_marcacoes = Ler("marcacoes.txt")
        m_posicaoMarcacao = m_marcacoes.TakeWhile(Function(m) CInt(m(0)) < nsr).Count()
        Return True
    End Function

    ''' <summary>
    ''' The month comes back one lower than the calendar's, as the SDK gives it.
    ''' </summary>
    Public Function GetAttLogs_BZ900(equipamento As Integer, ByRef nsr As String, ByRef pis As String, ByRef ano As Integer, ByRef mes As Integer, ByRef dia As Integer, ByRef hora As Integer, ByRef minuto As Integer, ByRef segundo As Integer) As Boolean
        If Not Conectado() Then Return False
        If m_marcacoes Is Nothing Then
            m_marcacoes = Ler("marcacoes.txt")
            m_posicaoMarcacao = 0
        End If
        If m_posicaoMarcacao >= m_marcacoes.Count Then Return Falha(ERRO_SEM_DADOS)
        Dim m = m_marcacoes(m_posicaoMarcacao)
        m_posicaoMarcacao += 1
        Dim momento = Date.ParseExact(m(2), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        nsr = m(0) : pis = m(1)
        ano = momento.Year : mes = momento.Month - 1 : dia = momento.Day
        hora = momento.Hour : minuto = momento.Minute : segundo = momento.Second
        Return True
    End Function

#End Region

#Region "Digitais"

    Public Function GetUserTmpExStr_BZ900(equipamento As Integer, identificador As String, dedo As Integer, ByRef flag As Integer, ByRef template As String, ByRef tamanho As Integer) As Boolean
        If Not Conectado() Then Return False
        Dim d = Ler("digitais.txt").FirstOrDefault(Function(x) x(0) = identificador AndAlso x(1) = dedo.ToString())
        If d Is Nothing Then Return Falha(ERRO_SEM_DADOS)
        flag = CInt(d(2)) : template = d(3) : tamanho = d(3).Length
        Return True
    End Function

    Public Function SetUserTmpExStr_BZ900(equipamento As Integer, identificador As String, dedo As Integer, flag As Integer, template As String) As Boolean
        If Not Conectado() Then Return False
        If Not Ler("usuarios.txt").Any(Function(u) u(0) = identificador) Then Return Falha(ERRO_NAO_ENCONTRADO)
        Dim digitais = Ler("digitais.txt").Where(Function(x) Not (x(0) = identificador AndAlso x(1) = dedo.ToString())).ToList()
        digitais.Add({identificador, dedo.ToString(), flag.ToString(), template})
        Gravar("digitais.txt", digitais)
        Return True
    End Function

    Public Function SSR_DelUserTmpExt(equipamento As Integer, identificador As String, dedo As Integer) As Boolean
        If Not Conectado() Then Return False
        Dim digitais = Ler("digitais.txt")
        Dim restantes = digitais.Where(Function(x) Not (x(0) = identificador AndAlso x(1) = dedo.ToString())).ToList()
        If restantes.Count = digitais.Count Then Return Falha(ERRO_SEM_DADOS)
        Gravar("digitais.txt", restantes)
        Return True
    End Function

#End Region

End Class
