<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRECEBER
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRECEBER))
        Me.SecPANEL1 = New Secullum.ControlsNet.secPANEL
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCANCELAR_COMU = New Secullum.ControlsNet.secBOTAO
        Me.prbCOMUNICANDO = New System.Windows.Forms.ProgressBar
        Me.lblSTATUS = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlFINALIDADE_ARQUIVO = New Secullum.ControlsNet.secPANEL
        Me.btnFINALIDADE_ARQUIVO_FECHAR = New Secullum.ControlsNet.secBOTAO
        Me.btnFINALIDADE_ARQUIVO_OK = New Secullum.ControlsNet.secBOTAO
        Me.optUSB = New System.Windows.Forms.RadioButton
        Me.optARQUIVO_TEXTO = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlSELECIONAR_DRIVE = New Secullum.ControlsNet.secPANEL
        Me.cboDRIVE = New Secullum.ControlsNet.secCOMBOBOX
        Me.lblTipoCorte = New System.Windows.Forms.Label
        Me.btnDRIVE_FECHAR = New Secullum.ControlsNet.secBOTAO
        Me.btnDRIVE_OK = New Secullum.ControlsNet.secBOTAO
        Me.Label4 = New System.Windows.Forms.Label
        Me.SecPANEL1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFINALIDADE_ARQUIVO.SuspendLayout()
        Me.pnlSELECIONAR_DRIVE.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.btnCANCELAR_COMU)
        Me.SecPANEL1.Controls.Add(Me.prbCOMUNICANDO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 60)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(346, 120)
        Me.SecPANEL1.TabIndex = 89
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(113, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 13)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Recebendo dados..."
        '
        'btnCANCELAR_COMU
        '
        Me.btnCANCELAR_COMU.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_COMU.Location = New System.Drawing.Point(135, 84)
        Me.btnCANCELAR_COMU.Name = "btnCANCELAR_COMU"
        Me.btnCANCELAR_COMU.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_COMU.TabIndex = 86
        Me.btnCANCELAR_COMU.Text = "Cancelar"
        Me.btnCANCELAR_COMU.UseVisualStyleBackColor = True
        '
        'prbCOMUNICANDO
        '
        Me.prbCOMUNICANDO.Location = New System.Drawing.Point(17, 48)
        Me.prbCOMUNICANDO.MarqueeAnimationSpeed = 40
        Me.prbCOMUNICANDO.Name = "prbCOMUNICANDO"
        Me.prbCOMUNICANDO.Size = New System.Drawing.Size(307, 21)
        Me.prbCOMUNICANDO.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbCOMUNICANDO.TabIndex = 85
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(144, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(92, 13)
        Me.lblSTATUS.TabIndex = 88
        Me.lblSTATUS.Text = "Receber dados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 87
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
        Me.PictureBox1.TabIndex = 86
        Me.PictureBox1.TabStop = False
        '
        'pnlFINALIDADE_ARQUIVO
        '
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.btnFINALIDADE_ARQUIVO_FECHAR)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.btnFINALIDADE_ARQUIVO_OK)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.optUSB)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.optARQUIVO_TEXTO)
        Me.pnlFINALIDADE_ARQUIVO.Controls.Add(Me.Label3)
        Me.pnlFINALIDADE_ARQUIVO.Location = New System.Drawing.Point(264, 12)
        Me.pnlFINALIDADE_ARQUIVO.Name = "pnlFINALIDADE_ARQUIVO"
        Me.pnlFINALIDADE_ARQUIVO.Size = New System.Drawing.Size(299, 120)
        Me.pnlFINALIDADE_ARQUIVO.TabIndex = 90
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
        Me.optUSB.Size = New System.Drawing.Size(191, 17)
        Me.optUSB.TabIndex = 2
        Me.optUSB.Text = "Receber arquivo do pendrive"
        Me.optUSB.UseVisualStyleBackColor = True
        '
        'optARQUIVO_TEXTO
        '
        Me.optARQUIVO_TEXTO.AutoSize = True
        Me.optARQUIVO_TEXTO.Checked = True
        Me.optARQUIVO_TEXTO.Location = New System.Drawing.Point(10, 34)
        Me.optARQUIVO_TEXTO.Name = "optARQUIVO_TEXTO"
        Me.optARQUIVO_TEXTO.Size = New System.Drawing.Size(209, 17)
        Me.optARQUIVO_TEXTO.TabIndex = 1
        Me.optARQUIVO_TEXTO.TabStop = True
        Me.optARQUIVO_TEXTO.Text = "Receber arquivo do computador"
        Me.optARQUIVO_TEXTO.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Selecione o item desejado"
        '
        'pnlSELECIONAR_DRIVE
        '
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.cboDRIVE)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.lblTipoCorte)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_FECHAR)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_OK)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label4)
        Me.pnlSELECIONAR_DRIVE.Location = New System.Drawing.Point(364, 170)
        Me.pnlSELECIONAR_DRIVE.Name = "pnlSELECIONAR_DRIVE"
        Me.pnlSELECIONAR_DRIVE.Size = New System.Drawing.Size(320, 98)
        Me.pnlSELECIONAR_DRIVE.TabIndex = 91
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(282, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "De qual dispositivo você deseja importar?"
        '
        'frmRECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(370, 196)
        Me.Controls.Add(Me.pnlSELECIONAR_DRIVE)
        Me.Controls.Add(Me.pnlFINALIDADE_ARQUIVO)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmRECEBER"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KP1510"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFINALIDADE_ARQUIVO.ResumeLayout(False)
        Me.pnlFINALIDADE_ARQUIVO.PerformLayout()
        Me.pnlSELECIONAR_DRIVE.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SecPANEL1 As Secullum.ControlsNet.secPANEL
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_COMU As Secullum.ControlsNet.secBOTAO
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFINALIDADE_ARQUIVO As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnFINALIDADE_ARQUIVO_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnFINALIDADE_ARQUIVO_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents optUSB As System.Windows.Forms.RadioButton
    Friend WithEvents optARQUIVO_TEXTO As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlSELECIONAR_DRIVE As Secullum.ControlsNet.secPANEL
    Friend WithEvents cboDRIVE As Secullum.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTipoCorte As System.Windows.Forms.Label
    Friend WithEvents btnDRIVE_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnDRIVE_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
