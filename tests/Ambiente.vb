Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh folder for the programs' files and the clocks' memory, and a psec.dat made from the
''' schema where BancoDeDados looks for it, for each test.
''' </summary>
Public Class Ambiente

    Public ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "kp-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly RelogioKP1510IN As String = Path.Combine(Pasta, "relogio-kp1510in")
    Public ReadOnly RelogioKP1510 As String = Path.Combine(Pasta, "relogio-kp1510")
    Public Shared ReadOnly ArquivoBanco As String = Path.Combine(Windows.Forms.Application.StartupPath, "..", "psec.dat")

    Public Shared ReadOnly LogKeyPass As String = Path.Combine(Windows.Forms.Application.StartupPath, "Log-KeyPass.txt")

    Public Sub New()
        Directory.CreateDirectory(RelogioKP1510IN)
        Directory.CreateDirectory(RelogioKP1510)
        Environment.SetEnvironmentVariable("ZKEM_RELOGIO", RelogioKP1510IN)
        Environment.SetEnvironmentVariable("KP1510_RELOGIO", RelogioKP1510)

        COMKP1510IN.ModPublico.CaminhoAplicacao = Pasta & "/"
        COMKP1510IN.ModPublico.NumeroEquipamento = 1
        COMKP1510IN.ModPublico.Silence = True
        COMKP1510.modPRINCIPAL.AppPath = Pasta & "/"
        COMKP1510.modPRINCIPAL.CodigoEquipamento = 1
        COMKP1510.modPRINCIPAL.BatidasAutomatico = True

        Mensagens.Clear()
        Resposta = Windows.Forms.DialogResult.None
        File.Delete(LogKeyPass)
        File.Delete(ArquivoBanco)
        Executar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "psec.sql")))
    End Sub

    Public Shared Sub Executar(sql As String, ParamArray valores As Object())
        Using conexao As New SqliteConnection("Data Source=" & ArquivoBanco), comando = conexao.CreateCommand()
            conexao.Open()
            comando.CommandText = sql
            For i = 0 To valores.Length - 1
                comando.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Consultar(sql As String) As DataTable
        Return New COMKP1510IN.BancoDeDados().RetornaTabela(sql)
    End Function

    Public Sub Escrever(arquivo As String, ParamArray linhas As String())
        File.WriteAllLines(Path.Combine(Pasta, arquivo), linhas)
    End Sub

    Public Function Ler(arquivo As String) As String
        Return File.ReadAllText(Path.Combine(Pasta, arquivo))
    End Function

    ''' <summary>
    ''' A line of fun_sai.txt: identifier 0-19, name 24-73, PIS 74-93, operation at 95, password
    ''' 96-101.
    ''' </summary>
    Public Shared Function LinhaFuncionario(identificador As String, nome As String, pis As String, operacao As String) As String
        Return identificador.PadLeft(20, "0"c) & "    " & nome.PadRight(50) & pis.PadRight(20) & " " & operacao & "000000"
    End Function

    ''' <summary>
    ''' The line of emp_sai.txt: document type at 0, document 1-14, address 71-170, CEI 271-282,
    ''' name 286-435.
    ''' </summary>
    Public Shared Function LinhaEmpregador(tipo As String, documento As String, endereco As String, cei As String, nome As String) As String
        Return (tipo & documento.PadRight(14)).PadRight(71) & endereco.PadRight(200) & cei.PadRight(15) & nome.PadRight(150)
    End Function

    ''' <summary>
    ''' Copies a program with its libraries into the folder and runs it there as the attendance
    ''' system does, waiting for it to end.
    ''' </summary>
    Public Sub IniciarPrograma(programa As String, argumentos As String)
        For Each arquivo In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If arquivo.EndsWith(".exe") OrElse arquivo.EndsWith(".dll") Then File.Copy(arquivo, Path.Combine(Pasta, Path.GetFileName(arquivo)), True)
        Next
        Using processo = Process.Start(New ProcessStartInfo("mono", programa & " " & argumentos) With {.WorkingDirectory = Pasta, .UseShellExecute = False})
            Assert.True(processo.WaitForExit(60000), programa & " " & argumentos & " did not end")
        End Using
    End Sub

    ''' <summary>
    ''' Runs a private method of a screen as its own event would.
    ''' </summary>
    Public Shared Function Chamar(tela As Object, metodo As String, ParamArray argumentos As Object()) As Object
        Return tela.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tela, argumentos)
    End Function

    Public Shared Sub Atribuir(tela As Object, campo As String, valor As Object)
        tela.GetType().GetField(campo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(tela, valor)
    End Sub

    ''' <summary>
    ''' The texts of the message boxes the screens opened in this test; each one is answered as a
    ''' user closing it.
    ''' </summary>
    Public Shared ReadOnly Mensagens As New List(Of String)

    ''' <summary>
    ''' The button pressed on each message box; None closes the box.
    ''' </summary>
    Public Shared Resposta As Windows.Forms.DialogResult

    Shared Sub New()
        Dim vigia As New Threading.Thread(
            Sub()
                Do
                    Dim telas As Windows.Forms.Form() = {}
                    Try
                        telas = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToArray()
                    Catch ex As InvalidOperationException
                    End Try
                    For Each tela In telas
                        Dim campo = tela.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        If campo IsNot Nothing AndAlso tela.Visible AndAlso tela.IsHandleCreated Then
                            SyncLock Mensagens
                                Mensagens.Add(CStr(campo.GetValue(tela)))
                            End SyncLock
                            tela.Invoke(Sub() If Resposta = Windows.Forms.DialogResult.None Then tela.Close() Else tela.DialogResult = Resposta)
                        End If
                    Next
                    Threading.Thread.Sleep(50)
                Loop
            End Sub) With {.IsBackground = True}
        vigia.Start()
    End Sub

    ''' <summary>
    ''' Clicks a row of a grid through the grid's own mouse handling, as a user does.
    ''' </summary>
    Public Shared Sub Clicar(grade As DataGridView, linha As Integer)
        Dim area = grade.GetRowDisplayRectangle(linha, True)
        Dim clique As New MouseEventArgs(MouseButtons.Left, 1, area.X + area.Width \ 2, area.Y + area.Height \ 2, 0)
        For Each metodo In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grade, {clique})
        Next
    End Sub

    ''' <summary>
    ''' Pumps the screen's messages until the condition holds.
    ''' </summary>
    Public Shared Sub Esperar(condicao As Func(Of Boolean))
        Dim limite = Now.AddSeconds(20)
        While Not condicao() AndAlso Now < limite
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condicao())
    End Sub

End Class
