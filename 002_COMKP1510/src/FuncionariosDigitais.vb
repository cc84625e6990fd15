Imports Secullum.DBA

Public Class FuncionariosDigitais

    ''' <summary>
    ''' Set by Cancelar and read by SalvaDigital after each row. SalvaDigital clears it when it
    ''' starts and when it ends, so a Cancelar call made while no SalvaDigital loop is running has
    ''' no effect.
    ''' </summary>
    Dim cancelado As Boolean

    Public Structure FuncionarioDigital
        Public FuncionarioId As Integer
        Public TemplateCodigo As String
        Public Template As String
        Public Dedo As Integer
    End Structure

    Public Sub Cancelar()
        cancelado = True
    End Sub

    ''' <summary>
    ''' Each row of lista must carry n_pis, template_codigo, template and dedo columns. Rows are
    ''' written one at a time through one connection, so stopping or failing partway leaves the
    ''' earlier rows already saved.
    ''' </summary>
    Public Sub SalvaDigital(ByRef lista As DataTable)

        'envio para o banco
        Dim con = New BancoDeDados().RetornaConexao
        Dim id As Integer = 0
        cancelado = False

        For Each dr As DataRow In lista.Rows

            With con
                'procuro o id do funcinário
                Dim dtFunc As DataTable = .RetornaTabela("select id from funcionarios where n_pis = '" & dr("n_pis").ToString.Replace("'", "''") & "'")
                If dtFunc.Rows.Count > 0 Then
                    id = dtFunc.Rows(0).Item("id")
                Else
                    ' A row whose PIS matches no employee is skipped without any message.
                    Continue For
                End If
            End With

            'excluo o funcionario_digital
            With con
                ' Deleting this employee's row with the same template_codigo before inserting
                ' makes a resend replace the stored template instead of adding a second copy.
                .Inicia_Delete("funcionarios_digitais")
                .Insere_Where("funcionario_id", id, TiposCampos.Integer)
                .Insere_Where("template_codigo", dr.Item("template_codigo"))
                .Atualiza()
            End With

            'insiro um registro
            With con
                .Inicia_Insert("funcionarios_digitais")
                .Insere_Campo("funcionario_id", id, TiposCampos.Integer)
                ' The template text is stored as ASCII bytes, so any character outside the 7-bit
                ' range is saved as '?'.
                Dim templateDigital As Byte() = System.Text.Encoding.ASCII.GetBytes(dr("template").ToString)
                .Insere_Campo("template", templateDigital, TiposCampos.Blob)
                .Insere_Campo("dedo", CInt(dr.Item("dedo")), TiposCampos.Integer)
                .Insere_Campo("template_codigo", dr.Item("template_codigo").ToString)
                .Atualiza()
            End With

            ' The flag is checked only after the current row is written, so the row in progress is
            ' always finished before the loop stops.
            If cancelado = True Then
                Exit For
            End If

            ' DoEvents lets the UI handle messages during the loop, which is how a click that
            ' calls Cancelar gets to run.
            Application.DoEvents()

        Next

        cancelado = False

    End Sub

    Public Sub SalvarDigital(funcionarioDigital As FuncionarioDigital)



        ' Gravando o template digital no banco de dados
        Dim con = New BancoDeDados().RetornaConexao()

        Dim templateDigital As Byte() = System.Text.Encoding.ASCII.GetBytes(funcionarioDigital.Template)

        ' Here the delete filters on template_codigo alone, so a row with that code is removed
        ' whatever employee it belongs to.
        con.Inicia_Delete("funcionarios_digitais")
        con.Insere_Where("template_codigo", funcionarioDigital.TemplateCodigo)
        con.Atualiza()

        con.Inicia_Insert("funcionarios_digitais")
        con.Insere_Campo("funcionario_id", funcionarioDigital.FuncionarioId, TiposCampos.Integer)
        con.Insere_Campo("template_codigo", funcionarioDigital.TemplateCodigo)
        con.Insere_Campo("template", templateDigital, TiposCampos.Blob)
        con.Insere_Campo("dedo", funcionarioDigital.Dedo, TiposCampos.Integer)
        con.Atualiza()

    End Sub

    Public Sub ExcluirDigital(digitalId As Integer)

        Dim con = New BancoDeDados().RetornaConexao()

        con.Inicia_Delete("funcionarios_digitais")
        ' Deletes by the row's own id, not by employee or template code.
        con.Insere_Where("id", digitalId, TiposCampos.Integer)
        con.Atualiza()

    End Sub

End Class
