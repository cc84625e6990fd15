<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIG))
        Me.lblSTATUS = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnCANCELAR = New Secullum.ControlsNet.secBOTAO
        Me.btnCONCLUIR = New Secullum.ControlsNet.secBOTAO
        Me.SecPANEL1 = New Secullum.ControlsNet.secPANEL
        Me.chkARQUIVO_TEXTO = New System.Windows.Forms.CheckBox
        Me.chkCHAVE_PADRAO = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtULT_NSR = New Secullum.ControlsNet.secTEXT
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPORTA = New Secullum.ControlsNet.secTEXT
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtCHAVE = New Secullum.ControlsNet.secTEXT
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtGATEWAY = New Secullum.ControlsNet.secTEXT
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMAC = New Secullum.ControlsNet.secTEXT
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtVERSAO_FIRMWARE = New Secullum.ControlsNet.secTEXT
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNUMERO_SERIE = New Secullum.ControlsNet.secTEXT
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtIP = New Secullum.ControlsNet.secTEXT
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRECEBER = New Secullum.ControlsNet.secFLATBOTAO
        Me.pnlCOMUNICANDO = New Secullum.ControlsNet.secPANEL
        Me.btnCANCELAR_COMU = New Secullum.ControlsNet.secBOTAO
        Me.prbCOMUNICANDO = New System.Windows.Forms.ProgressBar
        Me.Label37 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlCOMUNICANDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(144, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 40
        Me.lblSTATUS.Text = "Configurações"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "KP1510 |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 461)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 461)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 1
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.chkARQUIVO_TEXTO)
        Me.SecPANEL1.Controls.Add(Me.chkCHAVE_PADRAO)
        Me.SecPANEL1.Controls.Add(Me.Label10)
        Me.SecPANEL1.Controls.Add(Me.txtULT_NSR)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.txtPORTA)
        Me.SecPANEL1.Controls.Add(Me.Label9)
        Me.SecPANEL1.Controls.Add(Me.txtCHAVE)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Controls.Add(Me.txtGATEWAY)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.txtMAC)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.txtVERSAO_FIRMWARE)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.txtNUMERO_SERIE)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.txtIP)
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 56)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(492, 391)
        Me.SecPANEL1.TabIndex = 0
        '
        'chkARQUIVO_TEXTO
        '
        Me.chkARQUIVO_TEXTO.AutoSize = True
        Me.chkARQUIVO_TEXTO.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkARQUIVO_TEXTO.Location = New System.Drawing.Point(181, 324)
        Me.chkARQUIVO_TEXTO.Name = "chkARQUIVO_TEXTO"
        Me.chkARQUIVO_TEXTO.Size = New System.Drawing.Size(262, 30)
        Me.chkARQUIVO_TEXTO.TabIndex = 58
        Me.chkARQUIVO_TEXTO.TabStop = False
        Me.chkARQUIVO_TEXTO.Text = "Salvar envio de dados em arquivo textos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Usado para enviar arquivo via USB"
        Me.chkARQUIVO_TEXTO.UseVisualStyleBackColor = True
        '
        'chkCHAVE_PADRAO
        '
        Me.chkCHAVE_PADRAO.AutoSize = True
        Me.chkCHAVE_PADRAO.Checked = True
        Me.chkCHAVE_PADRAO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCHAVE_PADRAO.Location = New System.Drawing.Point(251, 124)
        Me.chkCHAVE_PADRAO.Name = "chkCHAVE_PADRAO"
        Me.chkCHAVE_PADRAO.Size = New System.Drawing.Size(96, 17)
        Me.chkCHAVE_PADRAO.TabIndex = 57
        Me.chkCHAVE_PADRAO.TabStop = False
        Me.chkCHAVE_PADRAO.Text = "Usar padrão"
        Me.chkCHAVE_PADRAO.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 305)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "Último NSR Lido"
        '
        'txtULT_NSR
        '
        Me.txtULT_NSR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtULT_NSR.Location = New System.Drawing.Point(181, 297)
        Me.txtULT_NSR.MaxLength = 9
        Me.txtULT_NSR.Name = "txtULT_NSR"
        Me.txtULT_NSR.Size = New System.Drawing.Size(97, 21)
        Me.txtULT_NSR.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Porta TCP-IP"
        '
        'txtPORTA
        '
        Me.txtPORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA.Location = New System.Drawing.Point(181, 93)
        Me.txtPORTA.MaxLength = 5
        Me.txtPORTA.Name = "txtPORTA"
        Me.txtPORTA.Size = New System.Drawing.Size(64, 21)
        Me.txtPORTA.TabIndex = 1
        Me.txtPORTA.Text = "4370"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(143, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Chave de Comunicação"
        '
        'txtCHAVE
        '
        Me.txtCHAVE.Enabled = False
        Me.txtCHAVE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCHAVE.Location = New System.Drawing.Point(181, 120)
        Me.txtCHAVE.MaxLength = 6
        Me.txtCHAVE.Name = "txtCHAVE"
        Me.txtCHAVE.Size = New System.Drawing.Size(64, 21)
        Me.txtCHAVE.TabIndex = 2
        Me.txtCHAVE.UseSystemPasswordChar = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 259)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Gateway"
        '
        'txtGATEWAY
        '
        Me.txtGATEWAY.Enabled = False
        Me.txtGATEWAY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtGATEWAY.Location = New System.Drawing.Point(181, 251)
        Me.txtGATEWAY.MaxLength = 20
        Me.txtGATEWAY.Name = "txtGATEWAY"
        Me.txtGATEWAY.Size = New System.Drawing.Size(181, 21)
        Me.txtGATEWAY.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 232)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "MAC"
        '
        'txtMAC
        '
        Me.txtMAC.Enabled = False
        Me.txtMAC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMAC.Location = New System.Drawing.Point(181, 224)
        Me.txtMAC.MaxLength = 20
        Me.txtMAC.Name = "txtMAC"
        Me.txtMAC.Size = New System.Drawing.Size(181, 21)
        Me.txtMAC.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 13)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Versão do Firmware"
        '
        'txtVERSAO_FIRMWARE
        '
        Me.txtVERSAO_FIRMWARE.Enabled = False
        Me.txtVERSAO_FIRMWARE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVERSAO_FIRMWARE.Location = New System.Drawing.Point(181, 197)
        Me.txtVERSAO_FIRMWARE.MaxLength = 20
        Me.txtVERSAO_FIRMWARE.Name = "txtVERSAO_FIRMWARE"
        Me.txtVERSAO_FIRMWARE.Size = New System.Drawing.Size(181, 21)
        Me.txtVERSAO_FIRMWARE.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 178)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Número de Série"
        '
        'txtNUMERO_SERIE
        '
        Me.txtNUMERO_SERIE.Enabled = False
        Me.txtNUMERO_SERIE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNUMERO_SERIE.Location = New System.Drawing.Point(181, 170)
        Me.txtNUMERO_SERIE.MaxLength = 20
        Me.txtNUMERO_SERIE.Name = "txtNUMERO_SERIE"
        Me.txtNUMERO_SERIE.Size = New System.Drawing.Size(181, 21)
        Me.txtNUMERO_SERIE.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "IP / Endereço"
        '
        'txtIP
        '
        Me.txtIP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIP.Location = New System.Drawing.Point(181, 66)
        Me.txtIP.MaxLength = 40
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(292, 21)
        Me.txtIP.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 18)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Dados do Equipamento"
        '
        'btnRECEBER
        '
        Me.btnRECEBER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRECEBER.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRECEBER.FlatAppearance.BorderSize = 0
        Me.btnRECEBER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnRECEBER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRECEBER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRECEBER.Image = My.Resources.Resources.receber
        Me.btnRECEBER.Location = New System.Drawing.Point(400, 12)
        Me.btnRECEBER.Name = "btnRECEBER"
        Me.btnRECEBER.Size = New System.Drawing.Size(104, 32)
        Me.btnRECEBER.TabIndex = 44
        Me.btnRECEBER.TabStop = False
        Me.btnRECEBER.Text = "Receber"
        Me.btnRECEBER.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRECEBER.UseVisualStyleBackColor = True
        '
        'pnlCOMUNICANDO
        '
        Me.pnlCOMUNICANDO.Controls.Add(Me.btnCANCELAR_COMU)
        Me.pnlCOMUNICANDO.Controls.Add(Me.prbCOMUNICANDO)
        Me.pnlCOMUNICANDO.Controls.Add(Me.Label37)
        Me.pnlCOMUNICANDO.Location = New System.Drawing.Point(316, 475)
        Me.pnlCOMUNICANDO.Name = "pnlCOMUNICANDO"
        Me.pnlCOMUNICANDO.Size = New System.Drawing.Size(290, 128)
        Me.pnlCOMUNICANDO.TabIndex = 74
        Me.pnlCOMUNICANDO.Visible = False
        '
        'btnCANCELAR_COMU
        '
        Me.btnCANCELAR_COMU.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_COMU.Location = New System.Drawing.Point(103, 88)
        Me.btnCANCELAR_COMU.Name = "btnCANCELAR_COMU"
        Me.btnCANCELAR_COMU.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_COMU.TabIndex = 81
        Me.btnCANCELAR_COMU.Text = "Cancelar"
        Me.btnCANCELAR_COMU.UseVisualStyleBackColor = True
        '
        'prbCOMUNICANDO
        '
        Me.prbCOMUNICANDO.Location = New System.Drawing.Point(21, 56)
        Me.prbCOMUNICANDO.MarqueeAnimationSpeed = 40
        Me.prbCOMUNICANDO.Name = "prbCOMUNICANDO"
        Me.prbCOMUNICANDO.Size = New System.Drawing.Size(246, 21)
        Me.prbCOMUNICANDO.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbCOMUNICANDO.TabIndex = 79
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(284, 29)
        Me.Label37.TabIndex = 78
        Me.Label37.Text = "Comunicando"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCONFIG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(516, 493)
        Me.Controls.Add(Me.pnlCOMUNICANDO)
        Me.Controls.Add(Me.btnRECEBER)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KP1510"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlCOMUNICANDO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCANCELAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnRECEBER As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGATEWAY As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMAC As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtVERSAO_FIRMWARE As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNUMERO_SERIE As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIP As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPORTA As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCHAVE As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtULT_NSR As Secullum.ControlsNet.secTEXT
    Friend WithEvents pnlCOMUNICANDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_COMU As Secullum.ControlsNet.secBOTAO
    Friend WithEvents chkCHAVE_PADRAO As System.Windows.Forms.CheckBox
    Friend WithEvents chkARQUIVO_TEXTO As System.Windows.Forms.CheckBox
End Class
