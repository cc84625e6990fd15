' The form receives punch records from the KP1510-IN device. On activation it shows the progress
' panel, runs COMKP1510IN.ReceberMarcacoes on a worker thread, and pumps UI messages until that
' thread ends, then closes itself. The Cancel button and the worker share the m_comunicacao
' instance.
Imports Secullum.Traducao

Public Class frmRECEBER

    Dim m_traducao As New Traducao

    Private Sub frmRECEBER_Load(sender As System.Object, e As System.EventArgs) _
    Handles MyBase.Load
        m_traducao.TraduzTela(Me, Nothing, False, False)
    End Sub

    Private Sub btnCANCELAR_COMUNICACAO_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnCANCELAR_COMUNICACAO.Click
        ' This only sets the flag on the instance the worker uses; the form still waits for that
        ' thread to end before it closes.
        m_comunicacao.Cancelar = True
    End Sub


    Dim m_comunicacao As COMKP1510IN

    Public Sub ReceberMarcacoes()
        pnlCOMUNICACAO.Visible = True
        pnlCOMUNICACAO.BringToFront()

        ' Set before the thread starts, so a Cancel click reaches the instance the thread uses.
        m_comunicacao = New COMKP1510IN

        Dim thread As New Threading.Thread(Sub()
                                                Dim retorno As COMKP1510IN.RetornoComunicacao = m_comunicacao.ReceberMarcacoes()
                                                If retorno.Erro Then
                                                    MsgBox(retorno.MensagemErro, MsgBoxStyle.Information, "KP1510-IN")
                                                Else
                                                    Mensagem("Recebimento dos dados concluído com sucesso", MsgBoxStyle.Information)
                                                End If
                                            End Sub)
        thread.Start()

        ' DoEvents lets the Cancel click run while this method waits; the 50 ms sleep keeps the
        ' loop from spinning.
        While thread.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While

        Me.Close()

    End Sub

    Private Sub frmRECEBER_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Only the first activation receives; the window is activated again while it runs.
        RemoveHandler Me.Activated, AddressOf frmRECEBER_Activated
        ReceberMarcacoes()
    End Sub
End Class
