' Stand-in for the maker's data library Secullum.DBA, which no registry serves. One shared
' implementation builds each statement with every value as a parameter; each class only chooses
' its connection and parameter marker. clsACCESS opens the Access file as an SQLite database,
' since the Jet engine can't be had here; like Access, it fails on a missing file and creates none.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common

''' <summary>
''' Builds and runs INSERT and DELETE statements in a fixed call order: Inicia_Insert or
''' Inicia_Delete clears all pending state, Insere_Campo and Insere_Where queue values, and Atualiza
''' opens a new connection, binds each queued value under the marker plus p plus its queue position,
''' executes, then clears the state again. Where conditions are joined with AND, and a delete with
''' none has no WHERE clause. RetornaTabela opens its own connection for each call and gives every
''' column the type Object.
''' </summary>
Public Enum TiposCampos
    tstring
    tInteiro
    tImage
    [Integer] = tInteiro
    tcInteiro = tInteiro
    Blob = tImage
End Enum

Public Interface IDBConnection
    Function RetornaTabela(sql As String, Optional tempoLimite As Integer = 0) As DataTable
    Sub Inicia_Insert(tabela As String)
    Sub Inicia_Delete(tabela As String)
    Sub Insere_Campo(campo As String, valor As Object, Optional tipo As TiposCampos = TiposCampos.tstring)
    Sub Insere_Where(campo As String, valor As Object, Optional tipo As TiposCampos = TiposCampos.tstring, Optional operador As String = "=")
    Sub Atualiza()
    Function BooleanSQL(valor As Boolean) As String
End Interface

Public MustInherit Class ConexaoBase
    Implements IDBConnection

    Private m_tabela As String
    Private m_insercao As Boolean
    Private ReadOnly m_campos As New List(Of String)
    Private ReadOnly m_condicoes As New List(Of String)
    Private ReadOnly m_valores As New List(Of KeyValuePair(Of TiposCampos, Object))

    Protected ReadOnly StringConexao As String
    Private ReadOnly Marcador As String

    Protected Sub New(stringConexao As String, marcador As String)
        Me.StringConexao = stringConexao
        Me.Marcador = marcador
    End Sub

    Protected MustOverride Function CriarConexao() As DbConnection

    Public Function RetornaTabela(sql As String, Optional tempoLimite As Integer = 0) As DataTable Implements IDBConnection.RetornaTabela
        Dim tabela As New DataTable()
        Using conexao = CriarConexao(), comando = conexao.CreateCommand()
            conexao.Open()
            comando.CommandText = sql
            comando.CommandTimeout = tempoLimite
            Using leitor = comando.ExecuteReader()
                For i = 0 To leitor.FieldCount - 1
                    tabela.Columns.Add(leitor.GetName(i), GetType(Object))
                Next
                Dim valores(leitor.FieldCount - 1) As Object
                While leitor.Read()
                    leitor.GetValues(valores)
                    tabela.Rows.Add(valores)
                End While
            End Using
        End Using
        Return tabela
    End Function

    Public Sub Inicia_Insert(tabela As String) Implements IDBConnection.Inicia_Insert
        Iniciar(tabela, True)
    End Sub

    Public Sub Inicia_Delete(tabela As String) Implements IDBConnection.Inicia_Delete
        Iniciar(tabela, False)
    End Sub

    Public Sub Insere_Campo(campo As String, valor As Object, Optional tipo As TiposCampos = TiposCampos.tstring) Implements IDBConnection.Insere_Campo
        m_campos.Add(campo)
        m_valores.Add(New KeyValuePair(Of TiposCampos, Object)(tipo, valor))
    End Sub

    Public Sub Insere_Where(campo As String, valor As Object, Optional tipo As TiposCampos = TiposCampos.tstring, Optional operador As String = "=") Implements IDBConnection.Insere_Where
        m_condicoes.Add(campo & " " & operador & " " & Marcador & "p" & m_valores.Count)
        m_valores.Add(New KeyValuePair(Of TiposCampos, Object)(tipo, valor))
    End Sub

    Public Sub Atualiza() Implements IDBConnection.Atualiza
        Dim sql As String
        If m_insercao Then
            Dim marcadores As New List(Of String)
            For i = 0 To m_campos.Count - 1
                marcadores.Add(Marcador & "p" & i)
            Next
            sql = "INSERT INTO " & m_tabela & " (" & String.Join(", ", m_campos) & ") VALUES (" & String.Join(", ", marcadores) & ")"
        Else
            sql = "DELETE FROM " & m_tabela
            If m_condicoes.Count > 0 Then sql &= " WHERE " & String.Join(" AND ", m_condicoes)
        End If

        Using conexao = CriarConexao(), comando = conexao.CreateCommand()
            conexao.Open()
            comando.CommandText = sql
            For i = 0 To m_valores.Count - 1
                Dim parametro = comando.CreateParameter()
                parametro.ParameterName = Marcador & "p" & i
                parametro.DbType = If(m_valores(i).Key = TiposCampos.tInteiro, DbType.Int32, If(m_valores(i).Key = TiposCampos.tImage, DbType.Binary, DbType.String))
                parametro.Value = If(m_valores(i).Value, DBNull.Value)
                comando.Parameters.Add(parametro)
            Next
            comando.ExecuteNonQuery()
        End Using
        Iniciar(Nothing, False)
    End Sub

    Public Function BooleanSQL(valor As Boolean) As String Implements IDBConnection.BooleanSQL
        Return If(valor, "1", "0")
    End Function

    Private Sub Iniciar(tabela As String, insercao As Boolean)
        m_tabela = tabela
        m_insercao = insercao
        m_campos.Clear()
        m_condicoes.Clear()
        m_valores.Clear()
    End Sub

End Class

Public Class clsACCESS
    Inherits ConexaoBase

    Public Sub New(stringConexao As String)
        MyBase.New(stringConexao, "@")
    End Sub

    Protected Overrides Function CriarConexao() As DbConnection
        Dim arquivo = New DbConnectionStringBuilder() With {.ConnectionString = StringConexao}("Data Source").ToString()
        Return New Mono.Data.Sqlite.SqliteConnection("Data Source=" & arquivo.Replace("\"c, "/"c) & ";Version=3;FailIfMissing=True")
    End Function
End Class

Public Class clsSQLSERVER
    Inherits ConexaoBase

    Public Sub New(stringConexao As String)
        MyBase.New(stringConexao, "@")
    End Sub

    Protected Overrides Function CriarConexao() As DbConnection
        Return New SqlClient.SqlConnection(StringConexao)
    End Function
End Class

Public Class clsORACLE
    Inherits ConexaoBase

    Public Sub New(stringConexao As String)
        MyBase.New(stringConexao, ":")
    End Sub

    Protected Overrides Function CriarConexao() As DbConnection
        Return New OracleClient.OracleConnection(StringConexao)
    End Function
End Class

Public Class clsMS_ORACLE
    Inherits clsORACLE

    Public Sub New(stringConexao As String)
        MyBase.New(stringConexao)
    End Sub
End Class
