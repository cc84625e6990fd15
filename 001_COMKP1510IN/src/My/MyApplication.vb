' Reads the command line at startup to fill shared values in ModPublico and choose which form
' becomes the main form. Argument 0 is a number, argument 1 picks the form, and later arguments
' are flags that also turn on silent mode. Missing arguments or an unknown option end the program
' before any form is shown.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim frm As Form = Nothing

            Try
                ModPublico.CaminhoAplicacao = My.Application.Info.DirectoryPath
                If Not ModPublico.CaminhoAplicacao.EndsWith("\") Then ModPublico.CaminhoAplicacao += "\"

                ' TryParse stores 0 for non-numeric text, but fewer than two arguments make the
                ' indexing below throw, which the Catch reports before ending.
                Integer.TryParse(My.Application.CommandLineArgs(0), ModPublico.NumeroEquipamento)
                Dim opcao As String = My.Application.CommandLineArgs(1)

                If My.Application.CommandLineArgs.Count > 2 Then
                    For i As Integer = 2 To My.Application.CommandLineArgs.Count - 1
                        ' Flags are case-insensitive and unknown ones are ignored, e.g. arguments
                        ' 3 REC /Coleta set AgendColeta and then Silence.
                        Select Case My.Application.CommandLineArgs(i).ToLower
                            Case "/datahora"
                                ModPublico.AgendDataHora = True
                            Case "/lista"
                                ModPublico.AgendLista = True
                            Case "/empregador"
                                ModPublico.AgendEmpregador = True
                            Case "/coleta"
                                ModPublico.AgendColeta = True
                        End Select
                    Next
                End If

                If ModPublico.AgendDataHora Or ModPublico.AgendLista Or ModPublico.AgendEmpregador Or ModPublico.AgendColeta Then ModPublico.Silence = True

                ' An unlisted option leaves frm Nothing, which ends the program with no message.
                Select Case opcao.ToUpper
                    Case "CONFIG"
                        frm = My.Forms.frmCONFIGURACOES
                    Case "ENV"
                        frm = My.Forms.frmENVIAR
                    Case "REC"
                        frm = My.Forms.frmRECEBER
                    Case "MANDIG"
                        frm = My.Forms.frmMAN_DIGITAIS
                End Select

                ModPublico.EstaDebugando = IO.File.Exists(ModPublico.CaminhoAplicacao + "debug.ini")
            Catch ex As Exception
                ModPublico.Mensagem("Parâmetros incorretos", MsgBoxStyle.Critical)
                ModPublico.GravarErro(ex)
                End
            End Try

            If frm Is Nothing Then
                End
            Else
                ' Setting MainForm here decides which form the application framework opens.
                My.Application.MainForm = frm
            End If
        End Sub

    End Class

End Namespace
