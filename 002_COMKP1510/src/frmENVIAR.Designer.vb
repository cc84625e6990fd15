<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmENVIAR
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmENVIAR))
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SecPANEL1 = New Secullum.ControlsNet.secPANEL()
        Me.lnkEMPRESA = New System.Windows.Forms.LinkLabel()
        Me.lnkFUNCIONARIOS = New System.Windows.Forms.LinkLabel()
        Me.lnkDATA_HORA = New System.Windows.Forms.LinkLabel()
        Me.btnFECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlCOMUNICANDO = New Secullum.ControlsNet.secPANEL()
        Me.btnCANCELAR_COMU = New Secullum.ControlsNet.secBOTAO()
        Me.prbCOMUNICANDO = New System.Windows.Forms.ProgressBar()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pnlSELECIONAR_DRIVE = New Secullum.ControlsNet.secPANEL()
        Me.cboDRIVE = New Secullum.ControlsNet.secCOMBOBOX()
        Me.lblTipoCorte = New System.Windows.Forms.Label()
        Me.btnDRIVE_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnDRIVE_OK = New Secullum.ControlsNet.secBOTAO()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlFINALIDADE_ARQUIVO = New Secullum.ControlsNet.secPANEL()
        Me.btnFINALIDADE_ARQUIVO_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnFINALIDADE_ARQUIVO_OK = New Secullum.ControlsNet.secBOTAO()
        Me.optUSB = New System.Windows.Forms.RadioButton()
        Me.optSALVAR_ARQUIVO = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlCOMUNICANDO.SuspendLayout()
        Me.pnlSELECIONAR_DRIVE.SuspendLayout()
        Me.pnlFINALIDADE_ARQUIVO.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(144, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(81, 13)
        Me.lblSTATUS.TabIndex = 43
        Me.lblSTATUS.Text = "Enviar dados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 42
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
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lnkEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lnkFUNCIONARIOS)
        Me.SecPANEL1.Controls.Add(Me.lnkDATA_HORA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(346, 162)
        Me.SecPANEL1.TabIndex = 44
        '
        'lnkEMPRESA
        '
        Me.lnkEMPRESA.AutoSize = True
        Me.lnkEMPRESA.Location = New System.Drawing.Point(25, 96)
        Me.lnkEMPRESA.Name = "lnkEMPRESA"
        Me.lnkEMPRESA.Size = New System.Drawing.Size(97, 13)
        Me.lnkEMPRESA.TabIndex = 2
        Me.lnkEMPRESA.TabStop = True
        Me.lnkEMPRESA.Text = "Enviar empresa"
        '
        'lnkFUNCIONARIOS
        '
        Me.lnkFUNCIONARIOS.AutoSize = True
        Me.lnkFUNCIONARIOS.Location = New System.Drawing.Point(25, 64)
        Me.lnkFUNCIONARIOS.Name = "lnkFUNCIONARIOS"
        Me.lnkFUNCIONARIOS.Size = New System.Drawing.Size(116, 13)
        Me.lnkFUNCIONARIOS.TabIndex = 1
        Me.lnkFUNCIONARIOS.TabStop = True
        Me.lnkFUNCIONARIOS.Text = "Enviar funcionários"
        '
        'lnkDATA_HORA
        '
        Me.lnkDATA_HORA.AutoSize = True
        Me.lnkDATA_HORA.Location = New System.Drawing.Point(25, 32)
        Me.lnkDATA_HORA.Name = "lnkDATA_HORA"
        Me.lnkDATA_HORA.Size = New System.Drawing.Size(113, 13)
        Me.lnkDATA_HORA.TabIndex = 0
        Me.lnkDATA_HORA.TabStop = True
        Me.lnkDATA_HORA.Text = "Enviar data e hora"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(274, 223)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 45
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'pnlCOMUNICANDO
        '
        Me.pnlCOMUNICANDO.Controls.Add(Me.btnCANCELAR_COMU)
        Me.pnlCOMUNICANDO.Controls.Add(Me.prbCOMUNICANDO)
        Me.pnlCOMUNICANDO.Controls.Add(Me.Label37)
        Me.pnlCOMUNICANDO.Location = New System.Drawing.Point(364, 40)
        Me.pnlCOMUNICANDO.Name = "pnlCOMUNICANDO"
        Me.pnlCOMUNICANDO.Size = New System.Drawing.Size(290, 124)
        Me.pnlCOMUNICANDO.TabIndex = 75
        Me.pnlCOMUNICANDO.Visible = False
        '
        'btnCANCELAR_COMU
        '
        Me.btnCANCELAR_COMU.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_COMU.Location = New System.Drawing.Point(103, 90)
        Me.btnCANCELAR_COMU.Name = "btnCANCELAR_COMU"
        Me.btnCANCELAR_COMU.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_COMU.TabIndex = 80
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
        'pnlSELECIONAR_DRIVE
        '
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.cboDRIVE)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.lblTipoCorte)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_FECHAR)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_OK)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label3)
        Me.pnlSELECIONAR_DRIVE.Location = New System.Drawing.Point(228, 249)
        Me.pnlSELECIONAR_DRIVE.Name = "pnlSELECIONAR_DRIVE"
        Me.pnlSELECIONAR_DRIVE.Size = New System.Drawing.Size(320, 98)
        Me.pnlSELECIONAR_DRIVE.TabIndex = 77
        Me.pnlSELECIONAR_DRIVE.Visible = False
        '
        'cboDRIVE
        '
        Me.cboDRIVE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDRIVE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboDRIVE.FormattingEnabled = True
        Me.cboDRIVE.Location = New System.Drawing.Point(92, 33)
        Me.cboDRIVE.Name = "cboDRIVE"
        Me.cboDRIVE.Size = New System.Drawing.Size(217, 21)
        Me.cboDRIVE.TabIndex = 45
        '
        'lblTipoCorte
        '
        Me.lblTipoCorte.AutoSize = True
        Me.lblTipoCorte.Location = New System.Drawing.Point(7, 41)
        Me.lblTipoCorte.Name = "lblTipoCorte"
        Me.lblTipoCorte.Size = New System.Drawing.Size(69, 13)
        Me.lblTipoCorte.TabIndex = 46
        Me.lblTipoCorte.Text = "Dispositivo"
        '
        'btnDRIVE_FECHAR
        '
        Me.btnDRIVE_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDRIVE_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDRIVE_FECHAR.Location = New System.Drawing.Point(105, 67)
        Me.btnDRIVE_FECHAR.Name = "btnDRIVE_FECHAR"
        Me.btnDRIVE_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_FECHAR.TabIndex = 44
        Me.btnDRIVE_FECHAR.Text = "Fechar"
        Me.btnDRIVE_FECHAR.UseVisualStyleBackColor = True
        '
        'btnDRIVE_OK
        '
        Me.btnDRIVE_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDRIVE_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDRIVE_OK.Location = New System.Drawing.Point(15, 67)
        Me.btnDRIVE_OK.Name = "btnDRIVE_OK"
        Me.btnDRIVE_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_OK.TabIndex = 43
        Me.btnDRIVE_OK.Text = "OK"
        Me.btnDRIVE_OK.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Em qual dispositivo você deseja salvar?"
        '
        'pnlFINALIDADE_ARQUIVO
        '
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.btnFINALIDADE_ARQUIVO_FECHAR)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.btnFINALIDADE_ARQUIVO_OK)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.optUSB)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.optSALVAR_ARQUIVO)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.Label2)
        Me.pnlFINALIDADE_ARQUIVO.Location = New System.Drawing.Point(364, 177)
        Me.pnlFINALIDADE_ARQUIVO.Name = "pnlFINALIDADE_ARQUIVO"
        Me.pnlFINALIDADE_ARQUIVO.Size = New System.Drawing.Size(299, 120)
        Me.pnlFINALIDADE_ARQUIVO.TabIndex = 78
        Me.pnlFINALIDADE_ARQUIVO.Visible = False
        '
        'btnFINALIDADE_ARQUIVO_FECHAR
        '
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Location = New System.Drawing.Point(100, 90)
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Name = "btnFINALIDADE_ARQUIVO_FECHAR"
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFINALIDADE_ARQUIVO_FECHAR.TabIndex = 44
        Me.btnFINALIDADE_ARQUIVO_FECHAR.Text = "Fechar"
        Me.btnFINALIDADE_ARQUIVO_FECHAR.UseVisualStyleBackColor = True
        '
        'btnFINALIDADE_ARQUIVO_OK
        '
        Me.btnFINALIDADE_ARQUIVO_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFINALIDADE_ARQUIVO_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFINALIDADE_ARQUIVO_OK.Location = New System.Drawing.Point(10, 90)
        Me.btnFINALIDADE_ARQUIVO_OK.Name = "btnFINALIDADE_ARQUIVO_OK"
        Me.btnFINALIDADE_ARQUIVO_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnFINALIDADE_ARQUIVO_OK.TabIndex = 43
        Me.btnFINALIDADE_ARQUIVO_OK.Text = "OK"
        Me.btnFINALIDADE_ARQUIVO_OK.UseVisualStyleBackColor = True
        '
        'optUSB
        '
        Me.optUSB.AutoSize = True
        Me.optUSB.Location = New System.Drawing.Point(10, 57)
        Me.optUSB.Name = "optUSB"
        Me.optUSB.Size = New System.Drawing.Size(181, 17)
        Me.optUSB.TabIndex = 2
        Me.optUSB.Text = "Salvar arquivo no pendrive"
        Me.optUSB.UseVisualStyleBackColor = True
        '
        'optSALVAR_ARQUIVO
        '
        Me.optSALVAR_ARQUIVO.AutoSize = True
        Me.optSALVAR_ARQUIVO.Checked = True
        Me.optSALVAR_ARQUIVO.Location = New System.Drawing.Point(10, 34)
        Me.optSALVAR_ARQUIVO.Name = "optSALVAR_ARQUIVO"
        Me.optSALVAR_ARQUIVO.Size = New System.Drawing.Size(199, 17)
        Me.optSALVAR_ARQUIVO.TabIndex = 1
        Me.optSALVAR_ARQUIVO.TabStop = True
        Me.optSALVAR_ARQUIVO.Text = "Salvar arquivo no computador"
        Me.optSALVAR_ARQUIVO.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(179, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Selecione o item desejado"
        '
        'frmENVIAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(370, 255)
        Me.Controls.Add(Me.pnlFINALIDADE_ARQUIVO)
        Me.Controls.Add(Me.pnlSELECIONAR_DRIVE)
        Me.Controls.Add(Me.pnlCOMUNICANDO)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmENVIAR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KP1510"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlCOMUNICANDO.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.PerformLayout()
        Me.pnlFINALIDADE_ARQUIVO.ResumeLayout(False)
        Me.pnlFINALIDADE_ARQUIVO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SecPANEL1 As Secullum.ControlsNet.secPANEL
    Friend WithEvents lnkEMPRESA As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFUNCIONARIOS As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDATA_HORA As System.Windows.Forms.LinkLabel
    Friend WithEvents btnFECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents pnlCOMUNICANDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR_COMU As Secullum.ControlsNet.secBOTAO
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents pnlSELECIONAR_DRIVE As Secullum.ControlsNet.secPANEL
    Friend WithEvents cboDRIVE As Secullum.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTipoCorte As System.Windows.Forms.Label
    Friend WithEvents btnDRIVE_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnDRIVE_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlFINALIDADE_ARQUIVO As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnFINALIDADE_ARQUIVO_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnFINALIDADE_ARQUIVO_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents optUSB As System.Windows.Forms.RadioButton
    Friend WithEvents optSALVAR_ARQUIVO As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
