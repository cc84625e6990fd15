Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Expects an equipment number and an option, FUNDIG followed by the employee id; a missing
        ''' argument throws into the Catch, which shows a message, logs and ends.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim frm As Form = Nothing

            Try
                modPRINCIPAL.AppPath = My.Application.Info.DirectoryPath
                If Not modPRINCIPAL.AppPath.EndsWith("\") Then modPRINCIPAL.AppPath += "\"

                ' A non-numeric equipment number is not an error; CodigoEquipamento becomes 0.
                Integer.TryParse(My.Application.CommandLineArgs(0), modPRINCIPAL.CodigoEquipamento)
                Dim opcao As String = My.Application.CommandLineArgs(1)

                ' Flags from the third argument on are case-insensitive; unknown ones, and FUNDIG's
                ' employee id, are ignored.
                For i As Integer = 2 To My.Application.CommandLineArgs.Count - 1
                    Select Case My.Application.CommandLineArgs(i).ToLower
                        Case "/datahora"
                            modPRINCIPAL.DataAutomatico = True
                        Case "/lista"
                            modPRINCIPAL.FuncionariosAutomatico = True
                        Case "/coleta"
                            modPRINCIPAL.BatidasAutomatico = True
                        Case "/horarios"
                            modPRINCIPAL.HorariosAutomatico = True
                        Case "/acionamentos"
                            modPRINCIPAL.AcionamentosAutomatico = True
                    End Select
                Next

                ' An unrecognised option leaves frm Nothing, so the program ends at the check
                ' below without a message.
                Select Case opcao.ToUpper
                    Case "CONFIG"
                        frm = My.Forms.frmCONFIG
                    Case "ENV"
                        frm = My.Forms.frmENVIAR
                    Case "REC"
                        frm = My.Forms.frmRECEBER
                    Case "MANDIG"
                        frm = My.Forms.frmMANUTENCAO_BIOMETRIA
                    Case "FUNDIG"
                        My.Forms.frmFUNCIONARIO_DIGITAIS.FuncionarioId = CInt(My.Application.CommandLineArgs(2))
                        frm = My.Forms.frmFUNCIONARIO_DIGITAIS
                End Select
            Catch ex As Exception
                modPRINCIPAL.Mensagem("Parâmetros incorretos", MsgBoxStyle.Critical)
                modPRINCIPAL.GravaErro(ex)
                End
            End Try

            If frm Is Nothing Then
                End
            Else
                My.Application.MainForm = frm
            End If
        End Sub

    End Class

End Namespace
