' Receives punch records into registros.txt under AppPath, either from the clock through
' ComunicacaoKP1510 or from exported text files, and then exits the application. When ArquivoTexto
' is false, the Shown handler starts Receber on a worker thread at once. Otherwise the user picks
' one text file or a removable drive, which sets caminhoArquivo and viaPendrive before
' FazerRecebimentoArquivoTexto runs ReceberArquivoTexto on a worker thread. Both paths keep the
' last received record number in the UltimoNSR setting, so later runs append only newer records.
' thrCOMUNICANDO is shared with the cancel button and the closing handler, which use it to abort
' the worker or to refuse closing.
Imports System.IO
Imports System.Threading
Imports Secullum.ControlsNet

Public Class frmRECEBER

    ''' <summary>
    ''' Worker that does the receiving; while it is alive the form refuses to close and the cancel
    ''' button can abort it.
    ''' </summary>
    Private thrCOMUNICANDO As Thread

    Private caminhoArquivo As String
    ''' <summary>
    ''' True when the user chose the removable drive option, which makes ReceberArquivoTexto read
    ''' every Registros_*.txt in caminhoArquivo instead of treating it as one file.
    ''' </summary>
    Private viaPendrive As Boolean


    Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click

        If thrCOMUNICANDO IsNot Nothing AndAlso thrCOMUNICANDO.IsAlive Then
            ' Aborting raises ThreadAbortException in the worker, whose catch shows the cancelled
            ' message; the waiting loop then sees the thread has ended and exits the application.
            thrCOMUNICANDO.Abort()
        End If

    End Sub


    Private Sub frmRECEBER_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmRECEBER_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If thrCOMUNICANDO IsNot Nothing AndAlso thrCOMUNICANDO.IsAlive Then
            ' Closing is refused while the worker runs, so the user must cancel or wait for it to
            ' finish.
            e.Cancel = True
        End If

    End Sub

    Private Sub frmRECEBER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Carrega Configurações
        If Not CarregaConfigs() Then
            ' Without configuration the message is shown and End stops the whole process at once.
            Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Exclamation)
            End
        End If

        If ArquivoTexto Then
            ' In text file mode there is no cancel button, so such a run can only end by
            ' finishing.
            btnCANCELAR_COMU.Visible = False
        End If

        CentralizaObjeto(pnlFINALIDADE_ARQUIVO, Me)
        CentralizaObjeto(pnlSELECIONAR_DRIVE, Me)

    End Sub

    Private Sub frmRECEBER_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If Not ArquivoTexto Then ' Modo tradicional de comunicação

            ' Cria de roteamento
            thrCOMUNICANDO = New Thread(AddressOf Receber)
            thrCOMUNICANDO.Start()

            ' Polls every 50 ms and pumps messages so the form stays responsive and the cancel
            ' button still works while this handler waits.
            While thrCOMUNICANDO.IsAlive
                Thread.Sleep(50)
                Application.DoEvents()
            End While

            ' The application ends after one run, whether it succeeded, failed or was cancelled.
            Application.Exit()

        Else ' Modo de leitura via arquivo texto

            pnlFINALIDADE_ARQUIVO.Visible = True

        End If

    End Sub

    Private Sub Receber()

        Try

            Dim oComu As New ComunicacaoKP1510(IP, ChaveComu, PortaTCP)
            Dim resultado As ComunicacaoKP1510.ResultadoComunicacao

            Dim ultimoNSR As Integer = 0
            Dim novoUltimoNSR As Integer = 0

            Dim registros As New Text.StringBuilder

            Integer.TryParse(RetornaValorConfig("UltimoNSR"), ultimoNSR)
            ' Asks for records after the last one stored: a stored 120 requests from 121, and a
            ' missing or non-numeric setting gives 0 and so requests from 1.
            ultimoNSR += 1

            resultado = oComu.ReceberRegistros(ultimoNSR, registros, novoUltimoNSR)

            If resultado = ComunicacaoKP1510.ResultadoComunicacao.OK Then

                ' Opened for appending, so records from earlier runs in registros.txt are kept.
                Using sw As New StreamWriter(AppPath & "registros.txt", True, System.Text.Encoding.Default)
                    sw.Write(registros.ToString)
                    sw.Close()
                End Using

                ' A zero from the call leaves the stored number unchanged, so the next run asks
                ' from the same point.
                If novoUltimoNSR > 0 Then
                    SalvaValorConfig("UltimoNSR", novoUltimoNSR.ToString)
                End If

                Mensagem("Registros recebidos com êxito", MsgBoxStyle.Information)

            Else
                Mensagem(RetornaMensagemErro(resultado), MsgBoxStyle.Critical)
            End If

        Catch ex As ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnDRIVE_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_OK.Click

        If cboDRIVE.SelectedIndex < 0 Then
            MsgBox("Você deve selecionar um dispositivo", MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()
            Exit Sub
        End If

        pnlSELECIONAR_DRIVE.Visible = False

        Dim caminhoDrive As String = cboDRIVE.SelectedValue.ToString

        ' The drive root itself is the folder later searched for Registros_*.txt.
        caminhoArquivo = RetornaDiretorioArquivosPenDrive(caminhoDrive)

        FazerRecebimentoArquivoTexto()

    End Sub

    Private Function RetornaDiretorioArquivosPenDrive(ByVal caminhoPenDrive As String) As String

        ' Creates the folder when missing and hands back the same path unchanged.
        If Not Directory.Exists(caminhoPenDrive) Then
            Directory.CreateDirectory(caminhoPenDrive)
        End If

        Return caminhoPenDrive

    End Function

    Private Sub EncheComboDrives()

        Dim dt As New DataTable
        dt.Columns.Add("caminho", GetType(String))
        dt.Columns.Add("descricao", GetType(String))

        For Each dInfo As DriveInfo In DriveInfo.GetDrives()
            Try
                ' Only removable drives are offered; a drive that throws while being read is
                ' skipped by the empty catch.
                If dInfo.DriveType = DriveType.Removable Then

                    Dim caminho As String = dInfo.Name
                    Dim letra As String = caminho.Substring(0, 1)
                    Dim label As String = If(String.IsNullOrEmpty(dInfo.VolumeLabel), "Disco removível", dInfo.VolumeLabel)

                    ' For a drive named E:\ with no volume label this gives "Disco removível
                    ' (E:)", while the combo's value stays "E:\".
                    Dim descricao As String = String.Format("{0} ({1}:)", label, letra)

                    dt.Rows.Add(caminho, descricao)
                End If
            Catch ex As Exception
                'Se o driver não tiver meio de leitura, não irá adicionar à seleção.
            End Try
        Next

        cboDRIVE.DataSource = dt
        cboDRIVE.DisplayMember = "descricao"
        cboDRIVE.ValueMember = "caminho"

        If cboDRIVE.Items.Count > 0 Then
            cboDRIVE.SelectedIndex = 0
        End If

    End Sub

    Private Sub btnFINALIDADE_ARQUIVO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFINALIDADE_ARQUIVO_OK.Click

        pnlFINALIDADE_ARQUIVO.Visible = False

        If optARQUIVO_TEXTO.Checked Then

            'O arquivo texto pode ter um nome diferente para cada REP
            caminhoArquivo = SolicitaCaminhoArquivoDados()
            ' A cancelled dialog returns an empty path and the program ends without reading
            ' anything.
            If caminhoArquivo <> String.Empty Then
                FazerRecebimentoArquivoTexto()
            Else
                End
            End If

        Else
            viaPendrive = True
            EncheComboDrives()
            pnlSELECIONAR_DRIVE.Visible = True
            pnlSELECIONAR_DRIVE.BringToFront()
        End If

    End Sub

    Private Function SolicitaCaminhoArquivoDados() As String

        Dim resultado As String = String.Empty

        ' Invoke runs the dialog on the form's thread and waits for it, so resultado is set before
        ' it is returned.
        Me.Invoke(Sub()
                      Using ofd As New OpenFileDialog
                          ofd.Filter = "Arquivos Texto (*.txt)|*.txt| Todos os arquivos (*.*)|*.*"

                          If ofd.ShowDialog() = DialogResult.OK Then
                              resultado = ofd.FileName
                          End If
                      End Using
                  End Sub)

        Return resultado

    End Function

    Private Sub ReceberArquivoTexto()
        Dim nsr As String = ""
        Dim pis As String = ""
        Dim dta As String = ""
        Dim hor As String = ""
        Try
            Dim linha() As String
            Dim ultimoNSR As Integer = 0
            Dim maiorNSR As Integer = 0

            Integer.TryParse(RetornaValorConfig("UltimoNSR"), ultimoNSR)

            Dim arquivosTexto() As String

            If viaPendrive Then
                ' Only files matching Registros_*.txt directly in the chosen folder are read.
                arquivosTexto = Directory.GetFiles(caminhoArquivo, "Registros_*.txt")
            Else
                ReDim arquivosTexto(0)
                arquivosTexto(0) = caminhoArquivo
            End If

            For Each arquivo In arquivosTexto

                If Not String.IsNullOrEmpty(arquivo) Then
                    Using sr As New StreamReader(arquivo, System.Text.Encoding.Default)

                        Do Until sr.EndOfStream
                            linha = sr.ReadLine.Split(vbTab)

                            ' Column 3 is the record number, and only lines above the stored
                            ' number are taken: with 120 stored, a line numbered 120 is skipped
                            ' and 121 is written. A line with fewer than four tab fields or a
                            ' non-numeric number throws and ends the whole run through the generic
                            ' catch.
                            If ultimoNSR < CType(linha(3), Integer) Then

                                pis = linha(0)
                                ' Column 0 is the PIS and column 1 the date, whose dots are
                                ' removed.
                                dta = linha(1).Replace(".", "")
                                ' The output line is record number, then "3", then the date
                                ' without dots, then hhmm, then the PIS. For example,
                                ' "08:15:30" becomes "0815". The time field needs at least five
                                ' characters.
                                hor = linha(2).Substring(0, 5).Replace(":", "")
                                nsr = linha(3)
                                maiorNSR = Math.Max(maiorNSR, CType(nsr, Integer))

                                ' The output file is opened in append mode once for each line
                                ' written.
                                Using sw As New StreamWriter(AppPath & "registros.txt", True, System.Text.Encoding.Default)
                                    sw.WriteLine(nsr & "3" & dta & hor & pis)
                                    sw.Close()
                                End Using
                            End If
                        Loop

                        sr.Close()

                    End Using
                End If

            Next

            ' The highest number appended is stored, whatever the order of the files and lines. If
            ' nothing was appended nsr stays empty and the stored number is left as it was.
            If nsr <> "" Then

                'Se nao tem "No Record" = True
                SalvaValorConfig("UltimoNSR", maiorNSR.ToString)

            End If

            ' The success message also appears when no line was newer than the stored number.
            Mensagem("Registros recebidos com êxito", MsgBoxStyle.Information)

        Catch ex As ThreadAbortException
            Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub FazerRecebimentoArquivoTexto()

        ' Cria de roteamento
        thrCOMUNICANDO = New Thread(AddressOf ReceberArquivoTexto)
        thrCOMUNICANDO.Start()

        ' Same wait loop as the Shown handler, after which the application exits.
        While thrCOMUNICANDO.IsAlive
            Thread.Sleep(50)
            Application.DoEvents()
        End While

        Application.Exit()

    End Sub

    Private Sub btnFINALIDADE_ARQUIVO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFINALIDADE_ARQUIVO_FECHAR.Click
        End
    End Sub

    Private Sub btnDRIVE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_FECHAR.Click
        End
    End Sub
End Class
