' Builds database connections from a bc_config.ini file one folder above the executable's folder,
' and runs queries through them. The constructor fixes that folder; RetornaConexao reads the file
' line by line, chooses Access, SQL Server or Oracle, and wraps the resulting connection string in
' the matching Secullum.DBA class. Values stored under the -X keys go through Descodifica_BCConfig
' first. Without the file, the Access database psec.dat in that folder is used.
Imports Secullum.DBA

Public Class BancoDeDados

    ' nome do caminho do APP
    Private AppPath As String

    Public Sub New()
        AppPath = Application.StartupPath
        ' Adds exactly one separator before ..\ is appended, e.g. C:\App becomes C:\App\..\, so
        ' file names can be concatenated directly.
        If Not AppPath.EndsWith("\") Then
            AppPath += "\"
        End If
        ' volta 1 diretorio, NFD maximize (pasta de rede)
        AppPath += "..\"
    End Sub

    Public Function RetornaConexao() As IDBConnection
        Dim conc As IDBConnection = Nothing

        ' Each call reopens and rereads the file, so edits take effect on the next connection.
        If IO.File.Exists(AppPath + "bc_config.ini") Then
            Dim tipobanco As Byte = 0 ' Access = 0, SQL Server = 1, Oracle = 2
            Dim servidor As String = ""
            Dim conexao As String = ""
            Dim bancos As String = "PontoSecullum4"
            Dim oraprovedor As Boolean

            Using myTr As IO.StreamReader = New IO.StreamReader(AppPath + "bc_config.ini")
                Dim linha As String

                While Not myTr.EndOfStream
                    linha = myTr.ReadLine()
                    ' Blank lines and lines whose first character is # are skipped; a # after
                    ' leading spaces is not treated as a comment.
                    If linha.Trim <> "" Then
                        If linha.Substring(0, 1) <> "#" Then
                            If linha.ToUpper.StartsWith("TIPO_BANCO") Then
                                ' Values are the text after the first colon; with no colon IndexOf
                                ' gives -1, so the whole line is taken. An unrecognised type keeps
                                ' the default, Access.
                                If linha.Substring(linha.IndexOf(":"c) + 1).ToUpper.Trim = "ACCESS" Then
                                    tipobanco = 0
                                ElseIf linha.Substring(linha.IndexOf(":"c) + 1).ToUpper.Trim = "SQL SERVER" Then
                                    tipobanco = 1
                                ElseIf linha.Substring(linha.IndexOf(":"c) + 1).ToUpper.Trim = "ORACLE" Then
                                    tipobanco = 2
                                End If

                            ElseIf linha.ToUpper.StartsWith("SERVIDOR-X") Then
                                servidor = Descodifica_BCConfig(linha.Substring(linha.IndexOf(":"c) + 1).Trim)

                            ElseIf linha.ToUpper.StartsWith("SERVIDOR") Then
                                servidor = linha.Substring(linha.IndexOf(":"c) + 1).Trim

                            ElseIf linha.ToUpper.StartsWith("CONEXAO-X") Then
                                conexao = Descodifica_BCConfig(linha.Substring(linha.IndexOf(":"c) + 1).Trim)

                            ElseIf linha.ToUpper.StartsWith("CONEXAO") Then
                                conexao = linha.Substring(linha.IndexOf(":"c) + 1).Trim

                            ElseIf linha.ToUpper.StartsWith("NOME_BANCOS") Then
                                bancos = linha.Substring(linha.IndexOf(":"c) + 1).Trim

                            ElseIf linha.ToUpper.StartsWith("PROVEDOR") Then
                                If linha.Substring(linha.IndexOf(":"c) + 1).ToUpper.Trim = "MICROSOFT" Then
                                    oraprovedor = True
                                End If
                            End If
                        End If
                    End If
                End While

                If tipobanco = 0 Then
                    conc = New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + AppPath + "psec.dat;")
                ElseIf tipobanco = 1 Then
                    conc = New clsSQLSERVER("Data Source=" + servidor + ";Initial Catalog=" + bancos + ";" + conexao)
                ElseIf tipobanco = 2 And oraprovedor Then
                    conc = New clsMS_ORACLE("Data Source=" + servidor + ";Unicode=True;" + conexao)
                Else
                    conc = New clsORACLE("Data Source=" + servidor + ";" + conexao)
                End If

                myTr.Close()
            End Using

        Else
            conc = New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + AppPath + "psec.dat;")
        End If

        Return conc
    End Function

    ''' <summary>
    ''' The table the query gives on the connection RetornaConexao builds.
    ''' </summary>
    Public Function RetornaTabela(sql As String) As DataTable
        ' Rereads the config file and builds a fresh connection for every query.
        Return RetornaConexao().RetornaTabela(sql)
    End Function

    ''' <summary>
    ''' Reads the text three digits at a time, subtracts 43 and takes the character with that code,
    ''' e.g. "108" gives 65, which is A. One or two leftover characters are dropped, and a
    ''' non-numeric group makes CInt throw.
    ''' </summary>
    Private Function Descodifica_BCConfig(ByVal texto As String) As String
        Dim codigo As String
        Dim letr As String = ""

        ' bloco ENQUANTO-------------------------------
        Do While Not Len(texto) < 3
            codigo = Mid(texto, 1, 3)
            codigo = (CInt(codigo) - 43).ToString
            letr += Chr(CInt(codigo))
            texto = Mid(texto, 4)
        Loop
        ' final do bloco enquanto----------------------

        Descodifica_BCConfig = letr
    End Function

End Class
